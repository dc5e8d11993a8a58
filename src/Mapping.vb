' Fenêtre Mapping.
Public Class Mapping
    Inherits Form

    Public Sub New()
        Text = "Mapping"
    End Sub

End Class
