' Moteur d'arpèges : transforme la grille d'accords et les blocs en événements MIDI.
Module MainArp

    Public LesPistes As New List(Of Piste)

    Public Sub CalculArp(ByVal Export As Boolean)
    End Sub

End Module

' Une piste MIDI d'un bloc.
Public Class Piste
    Public Nom As String
    Public Numéro As Byte
    Public Canal As Byte

    Public Sub New(ByVal Nom As String, ByVal Numéro As Byte, ByVal Canal As Byte)
        Me.Nom = Nom
        Me.Numéro = Numéro
        Me.Canal = Canal
    End Sub
End Class
