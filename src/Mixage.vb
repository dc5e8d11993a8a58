' Onglet Mix : volumes des pistes MIDI.
Public Class Mixage

    Public PisteVolume As New List(Of TrackBar)
    Public muteVolume As New List(Of CheckBox)
    Public AutorisVol As New CheckBox
    Public AutresV As New CheckBox
    Public Send As New Button

    Public Sub AutorisVol_MouseClick(sender As Object, e As MouseEventArgs)
    End Sub
    Public Sub AutresV_CheckedChanged(sender As Object, e As EventArgs)
    End Sub
    Public Sub AutresV_False()
    End Sub
    Public Sub VolumesEnabled(ByVal Actif As Boolean)
    End Sub

End Class
