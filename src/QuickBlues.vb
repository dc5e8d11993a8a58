' Nouveau projet Quick Blues : choix de la tonalité.
Public Class QuickBlues
    Inherits Form

    Public ComboBox1 As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}

    Public Sub New()
        Text = "Quick Blues"
        Controls.Add(ComboBox1)
    End Sub

End Class
