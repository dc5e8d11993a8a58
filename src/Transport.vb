' Barre de transport (F2) : Play (Button1) et Stop (Button2) de la fenêtre principale ;
' Label1 montre la mesure en cours pendant la lecture (mis à jour par la fenêtre principale).
Public Class Transport
    Inherits Form

    Public Button1 As New Button With {.Text = "Play", .Location = New Point(6, 6), .Size = New Size(60, 28)}
    Public Button2 As New Button With {.Text = "Stop", .Location = New Point(70, 6), .Size = New Size(60, 28)}
    Public Label1 As New Label With {.Location = New Point(136, 6), .Size = New Size(70, 28), .BorderStyle = BorderStyle.Fixed3D,
        .TextAlign = ContentAlignment.MiddleCenter, .Font = New Font("Verdana", 12.0!, FontStyle.Bold), .BackColor = Color.Black, .ForeColor = Color.Lime}

    Public Sub New()
        Text = "Transport"
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        ShowInTaskbar = False
        ClientSize = New Size(212, 40)
        Controls.Add(Button1)
        Controls.Add(Button2)
        Controls.Add(Label1)
        AddHandler Button1.Click, AddressOf Button1_Click
        AddHandler Button2.Click, AddressOf Button2_Click
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs)
        Form1.PlayHyperArp()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs)
        Form1.StopPlay()
    End Sub

End Class
