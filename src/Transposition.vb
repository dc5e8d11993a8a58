' Boîte de transposition des accords sélectionnés de Grid2.
Public Class Transposition
    Inherits Form

    Public Bout_Val As String = ""
    Public Transp_Val As Integer
    Public TraiterPianoR As Boolean

    Public Sub New()
        Text = "Transposition"
    End Sub

End Class
