' Boîte de message du programme : titre PTitre, texte PContenuMess,
' boutons selon PTypBouton ("OK" ou "OuiNon"), réponse dans PSortie ("Oui" / "Non").
Public Class MessageHV
    Inherits Form

    Public PTitre As String = ""
    Public PContenuMess As String = ""
    Public PTypBouton As String = "OK"
    Public PSortie As String = ""

    Private ReadOnly LabelMess As New Label With {.Dock = DockStyle.Fill, .Padding = New Padding(10)}
    Private ReadOnly BoutonOui As New Button With {.Size = New Size(80, 26)}
    Private ReadOnly BoutonNon As New Button With {.Size = New Size(80, 26), .Text = "Non"}

    Public Sub New()
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        ClientSize = New Size(420, 170)
        Dim Bas As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 36, .FlowDirection = FlowDirection.RightToLeft}
        Bas.Controls.Add(BoutonNon)
        Bas.Controls.Add(BoutonOui)
        Controls.Add(LabelMess)
        Controls.Add(Bas)
        AddHandler BoutonOui.Click, Sub() Fermer("Oui")
        AddHandler BoutonNon.Click, Sub() Fermer("Non")
    End Sub

    Private Sub Fermer(ByVal Réponse As String)
        PSortie = Réponse
        Close()
    End Sub

    ' L'instance par défaut (MessageHV.ShowDialog()) resert à chaque message : le texte est repris
    ' à chaque affichage, pas seulement au premier chargement.
    Protected Overrides Sub OnVisibleChanged(e As EventArgs)
        MyBase.OnVisibleChanged(e)
        If Not Visible Then Exit Sub
        Text = PTitre
        LabelMess.Text = PContenuMess
        PSortie = "Non"
        BoutonNon.Visible = (PTypBouton = "OuiNon")
        BoutonOui.Text = If(PTypBouton = "OuiNon", "Oui", "OK")
        AcceptButton = BoutonOui
    End Sub

End Class
