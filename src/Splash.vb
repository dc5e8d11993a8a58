' Ecran d'accueil : montré au démarrage, il se ferme seul ou sur un clic.
Public Class Splash
    Inherits Form

    Private WithEvents Minuterie As New Timer With {.Interval = 1500}

    Public Sub New()
        FormBorderStyle = FormBorderStyle.None
        StartPosition = FormStartPosition.CenterScreen
        ShowInTaskbar = False
        ClientSize = New Size(360, 160)
        BackColor = Color.MidnightBlue
        Dim Titre As New Label With {.Dock = DockStyle.Fill, .ForeColor = Color.White, .TextAlign = ContentAlignment.MiddleCenter,
            .Font = New Font("Verdana", 20.0!, FontStyle.Bold), .Text = "HyperArp" & vbCrLf & Application.ProductVersion.Split("+"c)(0)}
        Controls.Add(Titre)
        AddHandler Titre.Click, Sub() Close()
    End Sub

    ' Shown ne vient qu'au premier affichage ; l'écran peut être remontré (menu "?" > Splash).
    Protected Overrides Sub OnVisibleChanged(e As EventArgs)
        MyBase.OnVisibleChanged(e)
        If Visible Then Minuterie.Start()
    End Sub

    Private Sub Minuterie_Tick(sender As Object, e As EventArgs) Handles Minuterie.Tick
        Minuterie.Stop()
        Close()
    End Sub

End Class
