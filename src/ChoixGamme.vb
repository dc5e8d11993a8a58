' Choix d'une gamme parmi celles qui contiennent les accords sélectionnés.
' La liste vient de Form1.ListGammesJouables (rendue par RechercheG_v2.ApparteanceG, noms séparés
' par "-"). retour = "OK" si l'utilisateur valide, "" sinon ; la gamme choisie est ComboBox1.Text.
Public Class ChoixGamme
    Inherits Form

    Public ComboBox1 As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(12, 35), .Width = 200}
    ''' <summary>
    ''' Reset to "" each time the form is shown, so a value from an earlier showing never carries
    ''' over.
    ''' </summary>
    Public retour As String = ""

    Public Label1 As New Label With {.Location = New Point(12, 12), .AutoSize = True}
    Public BoutOK As New Button With {.Location = New Point(30, 75), .Text = "OK", .DialogResult = DialogResult.OK}
    Public BoutAnnuler As New Button With {.Location = New Point(120, 75), .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Text = "Choix de la gamme"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(225, 110)
        Controls.Add(ComboBox1)
        Controls.AddRange(New Control() {Label1, BoutOK, BoutAnnuler})
        AcceptButton = BoutOK
        CancelButton = BoutAnnuler
        AddHandler BoutOK.Click, AddressOf BoutOK_Click
        AddHandler VisibleChanged, AddressOf ChoixGamme_VisibleChanged
    End Sub

    ''' <summary>
    ''' The list and labels are rebuilt on every showing, not once in the constructor, so they
    ''' follow the latest ListGammesJouables; hiding the form exits at once.
    ''' </summary>
    Private Sub ChoixGamme_VisibleChanged(sender As Object, e As EventArgs)
        If Not Visible Then Exit Sub

        retour = ""
        ComboBox1.Items.Clear()
        ' La liste est posée sur la fenêtre principale par Button25_Click avant l'ouverture.
        Dim F As Form1 = Application.OpenForms.OfType(Of Form1)().First()
        ' Split on "A-B-" gives "A", "B" and "", and the trimmed empty piece is skipped.
        For Each G As String In Split(F.ListGammesJouables, "-")
            If Trim(G) <> "" Then ComboBox1.Items.Add(Trim(G))
        Next
        ' With no scale nothing is selected, so ComboBox1.Text stays empty and OK leaves retour at
        ' "".
        If ComboBox1.Items.Count > 0 Then ComboBox1.SelectedIndex = 0

        If LangueIHM = "fr" Then
            Label1.Text = If(ComboBox1.Items.Count > 0, "Gammes contenant les accords :", "Aucune gamme ne contient ces accords.")
            BoutAnnuler.Text = "Annuler"
        Else
            Label1.Text = If(ComboBox1.Items.Count > 0, "Scales holding the chords:", "No scale holds these chords.")
            BoutAnnuler.Text = "Cancel"
        End If
    End Sub

    Private Sub BoutOK_Click(sender As Object, e As EventArgs)
        ' OK closes the form through its DialogResult even when retour stays "", so the dialog
        ' result alone does not show that a scale was chosen.
        If Trim(ComboBox1.Text) <> "" Then retour = "OK"
    End Sub

End Class
