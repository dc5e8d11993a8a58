' Fenêtre Mapping (Outils > Mapping) : rien n'en est lu, une boîte avec Fermer.
Public Class Mapping
    Inherits Form

    Public Button1 As New Button With {.Text = "Fermer", .Location = New Point(80, 40), .Size = New Size(80, 26), .DialogResult = DialogResult.OK}

    Public Sub New()
        Text = "Mapping"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        ClientSize = New Size(240, 80)
        Controls.Add(Button1)
        AcceptButton = Button1
        CancelButton = Button1
    End Sub

End Class
