Partial Public Class Form1

    ' Aides du moteur d'arpèges et de l'export MIDI.

    Private Arrangement1 As New Arrangement

    Private Function Det_IndexGénérateur(ByVal PisteMidi As Integer, ByVal Magnéto As Integer) As Integer
        Return 0
    End Function
    Private Function Det_IndexPisteMidi(ByVal IndexBloc As Integer) As Integer
        Return 0
    End Function
    Private Function Det_PAN(ByVal IdxGen As Integer) As Integer
        Return 64
    End Function
    Private Function IdentVariation(ByVal Index As Integer) As Integer
        Return 0
    End Function
    Private Function Det_NomFichMIDI() As Boolean
        Return False
    End Function
    Private Sub Création_MidiFile(ByVal Chemin As String, ByVal NbPistes As Integer)
    End Sub

End Class
