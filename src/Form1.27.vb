Partial Public Class Form1

    ' Jeu, arrêt, écoute des accords et périphériques MIDI.

    Private JeuxActif As Boolean
    Private Exist_MIDIout As Boolean
    Private messa As String = ""

    Private Sub PlayArp()
    End Sub
    Private Sub ReCalcul()
    End Sub
    Private Sub ToutesNotesOff()
    End Sub
    Private Sub Fermer_MIDI()
    End Sub
    Private Sub JouerAccord(ByVal Accord As String)
    End Sub
    Private Sub CouperJouerAccord2()
    End Sub
    Private Sub RAZ_AffNoteAcc()
    End Sub

End Class
