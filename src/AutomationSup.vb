' Fenêtre Mute Optimization.
Public Class AutomationSup
    Inherits Form

    Public Sub New()
        Text = "Mute Optimization"
    End Sub

End Class
