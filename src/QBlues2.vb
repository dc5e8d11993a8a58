' Fenêtre Quick Blues.
Public Class QBlues2
    Inherits Form

    Public Sub New()
        Text = "Quick Blues"
    End Sub

End Class
