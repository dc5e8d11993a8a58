Partial Public Class Form1

    ' Editeurs des onglets principaux : piano rolls, chord rolls, batterie, mixage, automation.

    Private Sub PIANOROLL_Création2()
    End Sub
    Private Sub CHORDROLL_Création()
    End Sub
    Private Sub DRUMS_Création()
    End Sub
    Private Sub MIXAGE_Création()
    End Sub
    Private Sub AUTOMATION_Création()
    End Sub

End Class
