' Fenêtre Transition : voile posé sur la fenêtre principale dont l'opacité passe de MyPoint1 % à
' MyPoint2 %, d'un point toutes les MyInterval ms (valeurs données par la fenêtre principale),
' puis se ferme.
Public Class Transition
    Inherits Form

    Private WithEvents Minuterie As New Timer
    Private OpacitéCours, OpacitéFin As Integer

    Public Sub New()
        Text = "Transition"
        FormBorderStyle = FormBorderStyle.None
        ShowInTaskbar = False
        StartPosition = FormStartPosition.Manual
        BackColor = Color.Black
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        Bounds = Form1.Bounds
        OpacitéCours = Form1.MyPoint1
        OpacitéFin = Form1.MyPoint2
        Opacity = OpacitéCours / 100
        Minuterie.Interval = Form1.MyInterval
        Minuterie.Start()
    End Sub

    Private Sub Minuterie_Tick(sender As Object, e As EventArgs) Handles Minuterie.Tick
        If OpacitéCours = OpacitéFin Then
            Minuterie.Stop()
            Close()
        Else
            OpacitéCours += Math.Sign(OpacitéFin - OpacitéCours)
            Opacity = OpacitéCours / 100
        End If
    End Sub

End Class
