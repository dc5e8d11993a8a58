' Fenêtre Vue des notes.
Public Class VisuN
    Inherits Form

    Public Sub New()
        Text = "Vue des notes"
    End Sub

End Class
