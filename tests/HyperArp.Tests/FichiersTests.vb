Imports System.IO

' Fichiers > Nouveau, Ouvrir, Enregistrer, Quitter.
Public Class FichiersTests

    <Fact>
    Public Sub Exploration()
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each m In Application.OpenForms.OfType(Of HyperArp.MessageHV)().ToList()
                                   If m.Visible Then
                                       File.AppendAllText("/tmp/files-msg.txt", m.PContenuMess & vbLf)
                                       m.Close()
                                   End If
                               Next
                           End Sub
        t.Start()
        Dim f = Programme.Démarrer()
        Dim Texte As String = Programme.Appeler(f, "Det_TexteProjet")
        File.WriteAllText("/tmp/files-explo.txt", Texte)
        f.Close()
    End Sub

End Class
