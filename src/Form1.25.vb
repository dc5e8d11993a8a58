Partial Public Class Form1

    ' Fichiers projet : Nouveau, Ouvrir, Enregistrer, Quitter.

    Private Retour As String = ""
    Private RetourSTR As String = ""

    Private Function NouveauConfirm() As MsgBoxResult
        Return MsgBoxResult.No
    End Function
    Private Sub NouveauProjet()
    End Sub
    Private Sub Ouvrir2()
    End Sub
    Private Sub EnregistrerSous()
    End Sub
    Private Function Création_CTemp() As String
        Return ""
    End Function
    Private Sub Effacer_CTemp()
    End Sub

End Class
