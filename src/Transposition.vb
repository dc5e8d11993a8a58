' Boîte de transposition des accords sélectionnés de Grid2.
' Bout_Val = "OK" si l'utilisateur valide, Transp_Val = décalage en demi-tons (-11 à +11),
' TraiterPianoR = transposer aussi les notes des piano rolls chargés.
Public Class Transposition
    Inherits Form

    Public Bout_Val As String = ""
    Public Transp_Val As Integer
    Public TraiterPianoR As Boolean

    Public Label1 As New Label With {.Location = New Point(12, 15), .AutoSize = True}
    Public Valeur As New NumericUpDown With {.Location = New Point(150, 12), .Width = 60, .Minimum = -11, .Maximum = 11, .Value = 0}
    Public CasePianoR As New CheckBox With {.Location = New Point(12, 45), .AutoSize = True}
    Public BoutOK As New Button With {.Location = New Point(40, 80), .Text = "OK", .DialogResult = DialogResult.OK}
    Public BoutAnnuler As New Button With {.Location = New Point(125, 80), .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Text = "Transposition"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(240, 115)
        Controls.AddRange(New Control() {Label1, Valeur, CasePianoR, BoutOK, BoutAnnuler})
        AcceptButton = BoutOK
        CancelButton = BoutAnnuler
        AddHandler BoutOK.Click, AddressOf BoutOK_Click
        AddHandler VisibleChanged, AddressOf Transposition_VisibleChanged
    End Sub

    Private Sub Transposition_VisibleChanged(sender As Object, e As EventArgs)
        If Not Visible Then Exit Sub
        ' Chaque ouverture repart d'une réponse vide : fermer la boîte vaut Annuler.
        Bout_Val = ""
        If LangueIHM = "fr" Then
            Label1.Text = "Demi-tons (-11 à +11)"
            CasePianoR.Text = "Transposer aussi les piano rolls"
            BoutAnnuler.Text = "Annuler"
        Else
            Label1.Text = "Semitones (-11 to +11)"
            CasePianoR.Text = "Transpose the piano rolls too"
            BoutAnnuler.Text = "Cancel"
        End If
        Valeur.Select()
    End Sub

    Private Sub BoutOK_Click(sender As Object, e As EventArgs)
        Bout_Val = "OK"
        ' Sous Mono, un nombre tapé puis Entrée n'est pas encore dans Value : le texte est relu,
        ' ramené entre Minimum et Maximum.
        Valeur.Value = Math.Max(Valeur.Minimum, Math.Min(Valeur.Maximum, CDec(Val(Valeur.Text))))
        Transp_Val = CInt(Valeur.Value)
        TraiterPianoR = CasePianoR.Checked
    End Sub

End Class
