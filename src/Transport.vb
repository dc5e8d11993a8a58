' Barre de transport (F2) : Play / Stop et mesure en cours.
Public Class Transport
    Inherits Form

    Public Button1 As New Button With {.Text = "Play"}
    Public Label1 As New Label

    Public Sub New()
        Text = "Transport"
        Controls.Add(Button1)
        Controls.Add(Label1)
    End Sub

End Class
