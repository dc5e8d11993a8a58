' Vue des notes (Outils > Notes View) : pour chaque mesure de la grille qui porte un accord,
' l'accord et les notes du voicing calculé (TableNotesAccordsZ), relus à chaque ouverture.
Public Class VisuN
    Inherits Form

    Public ListView1 As New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .FullRowSelect = True, .GridLines = True}
    Public Button1 As New Button With {.Text = "Fermer", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}

    Public Sub New()
        Text = "Vue des notes"
        StartPosition = FormStartPosition.CenterScreen
        ShowInTaskbar = False
        ClientSize = New Size(420, 320)
        ListView1.Columns.Add("Mesure", 60)
        ListView1.Columns.Add("Accord", 110)
        ListView1.Columns.Add("Notes", 230)
        Controls.Add(ListView1)
        Controls.Add(Button1)
        CancelButton = Button1
    End Sub

    Protected Overrides Sub OnVisibleChanged(e As EventArgs)
        If Visible Then Maj_Notes()
        MyBase.OnVisibleChanged(e)
    End Sub

    Public Sub Maj_Notes()
        Dim m As Integer
        Dim Acc As String
        ListView1.Items.Clear()
        For m = 1 To UBound(TableEventH, 1)
            Acc = Trim(TableEventH(m, 1, 1).Accord)
            If Acc <> "" Then
                If Langue = "fr" Then Acc = TradAcc_AnglLat(Acc)
                ListView1.Items.Add(New ListViewItem({CStr(m), Acc, Trim(TableNotesAccordsZ(m, 1, 1))}))
            End If
        Next
    End Sub

End Class
