Partial Public Class Form1

    ' Edition de Grid2 : écriture, annulation, couper / copier / coller, zoom, délimiteurs.

    Private TContext1 As New TContexte
    Private Largeur_Zoom As Integer
    Private Largeur_ZoomGrid2 As Integer
    Private EtatSplit3 As Integer

    Private Sub EcritureAccordDsGrid2(ByVal Accord As String, ByVal Colonne As Integer)
    End Sub
    Private Sub CtrlConsistVar()
    End Sub
    Private Sub ChoixVariationGrid2(ByVal Col1 As Integer, ByVal Col2 As Integer, ByVal Variation As Integer)
    End Sub
    Private Sub VérouillerGrid2()
    End Sub
    Private Sub DéVérouillerGrid2()
    End Sub
    Private Function Det_ListAcc() As String
        Return ""
    End Function
    Private Function Det_ListGam() As String
        Return ""
    End Function
    Private Function Det_ListMarq() As String
        Return ""
    End Function
    Private Function Det_ListTon() As String
        Return ""
    End Function
    Private Function Det_DerNoteCycle2() As String
        Return ""
    End Function
    Private Function Det_TonInitial() As Integer
        Return 0
    End Function
    Private Sub Effacer_Grid2_3(ByVal Col1 As Integer, ByVal Col2 As Integer)
    End Sub
    Private Sub SAUV_Annuler(ByVal Col1 As Integer, ByVal Col2 As Integer)
    End Sub
    Private Sub MAj_Annuler()
    End Sub
    Private Sub CouperClip()
    End Sub

End Class
