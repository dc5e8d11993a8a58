' Choix d'une gamme parmi celles qui contiennent les accords sélectionnés.
Public Class ChoixGamme
    Inherits Form

    Public ComboBox1 As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Public retour As String = ""

    Public Sub New()
        Text = "Choix de la gamme"
        Controls.Add(ComboBox1)
    End Sub

End Class
