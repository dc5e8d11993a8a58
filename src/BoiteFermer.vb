' Boîte dont rien n'est lu : son titre et un bouton Fermer (Mapping, Mute Optimization, Quick Blues).
Public Class BoiteFermer
    Inherits Form

    Private ReadOnly Button1 As New Button With {.Text = "Fermer", .Location = New Point(80, 40), .Size = New Size(80, 26), .DialogResult = DialogResult.OK}

    Public Sub New(ByVal Titre As String)
        Text = Titre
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
