' Quick Blues : choix de la tonalité. A la fermeture, la fenêtre principale prend l'index de
' ComboBox1 pour sa propre ComboBox1 (mêmes tonalités, index pour index).
Public Class QuickBlues
    Inherits Form

    Public ComboBox1 As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(12, 30), .Size = New Size(150, 24)}
    Public Label1 As New Label With {.AutoSize = True, .Location = New Point(12, 10)}
    Public Button1 As New Button With {.Text = "OK", .Location = New Point(12, 66), .Size = New Size(72, 26)}
    Public Button2 As New Button With {.Location = New Point(90, 66), .Size = New Size(72, 26)}

    Public Sub New()
        Text = "Quick Blues"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        ClientSize = New Size(176, 102)
        Controls.Add(Label1)
        Controls.Add(ComboBox1)
        Controls.Add(Button1)
        Controls.Add(Button2)
        AcceptButton = Button1
        CancelButton = Button2
        Button1.DialogResult = DialogResult.OK
        Button2.DialogResult = DialogResult.Cancel
    End Sub

    ' A chaque ouverture : liste dans la langue en cours, sur la tonalité de la fenêtre principale
    ' (Annuler la laisse donc inchangée).
    Protected Overrides Sub OnVisibleChanged(e As EventArgs)
        If Visible Then
            ComboBox1.Items.Clear()
            If LangueIHM = "fr" Then
                ComboBox1.Items.AddRange(Form1.TonsMajFr)
                Label1.Text = "Tonalité"
                Button2.Text = "Annuler"
            Else
                ComboBox1.Items.AddRange(Form1.TonsMajEn)
                Label1.Text = "Key"
                Button2.Text = "Cancel"
            End If
            ComboBox1.SelectedIndex = Form1.ComboBox1.SelectedIndex
        End If
        MyBase.OnVisibleChanged(e)
    End Sub

End Class
