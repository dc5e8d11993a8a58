' Fenêtre Transition : voile posé sur la fenêtre principale dont l'opacité passe de MyPoint1 % à
' MyPoint2 %, d'un point toutes les MyInterval ms (valeurs données par la fenêtre principale),
' puis se ferme.
Public Class Transition
    Inherits Form

    Private WithEvents Minuterie As New Timer
    Private Point1, Point2 As Integer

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
        Point1 = Form1.MyPoint1
        Point2 = Form1.MyPoint2
        Opacity = Point1 / 100
        Minuterie.Interval = Form1.MyInterval
        Minuterie.Start()
    End Sub

    Private Sub Minuterie_Tick(sender As Object, e As EventArgs) Handles Minuterie.Tick
        If Point1 = Point2 Then
            Minuterie.Stop()
            Close()
        Else
            Point1 += Math.Sign(Point2 - Point1)
            Opacity = Point1 / 100
        End If
    End Sub

End Class
