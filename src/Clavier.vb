' Clavier à l'écran (Outils > KeyBoard).
Public Class Clavier
    Inherits Form

    Public CheckBox1 As New CheckBox With {.Text = "Au premier plan"}

    Public Sub New()
        Text = "Clavier"
        Controls.Add(CheckBox1)
    End Sub

    Public Sub RAZ_CouleurNotes()
    End Sub

End Class
