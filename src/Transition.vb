' Fenêtre Transition.
Public Class Transition
    Inherits Form

    Public Sub New()
        Text = "Transition"
    End Sub

End Class
