Imports FlexCell

Partial Public Class Form1

    ' Editeurs des onglets principaux : piano rolls, chord rolls, batterie, mixage, automation,
    ' et grilles des motifs Perso.

    ' Fenêtre d'un éditeur logée dans son onglet, comme PianoRoll_Docking la remet.
    Private Sub Loger_Fenêtre(ByVal Fenêtre As Form, ByVal Onglet As TabPage)
        Fenêtre.FormBorderStyle = FormBorderStyle.None
        Fenêtre.TopMost = False
        Fenêtre.TopLevel = False
        Onglet.Controls.Add(Fenêtre)
        Fenêtre.Dock = DockStyle.Fill
        Fenêtre.Visible = True
    End Sub

    ' Piano rolls 1 à 5 (listPIANOROLL(0 à 4)), logés dans leurs onglets et donc chargés.
    Private Sub PIANOROLL_Création2()
        Dim Onglets() As TabPage = {Tab_PianoRoll1, Tab_PianoRoll2, Tab_PianoRoll3, Tab_PianoRoll4, Tab_PianoRoll5}
        listPIANOROLL = New List(Of PianoRoll)
        PIANOROLLChargé = New List(Of Boolean)
        For i As Integer = 0 To 4
            listPIANOROLL.Add(New PianoRoll("Piano Roll " & (i + 1)))
            PIANOROLLChargé.Add(True)
            Loger_Fenêtre(listPIANOROLL(i).F1, Onglets(i))
            listPIANOROLL(i).F1.MainMenuStrip.Visible = False
        Next
    End Sub

    ' Chord rolls 1 et 2 (listPIANOROLL(5) et (6)) : la grille des accords en calques, sans notes
    ' à saisir ; ils reprennent les listes de Grid2 chaque fois que leur onglet est choisi.
    Private Sub CHORDROLL_Création()
        Dim Onglets() As TabPage = {Tab_ChordRoll1, Tab_ChordRoll2}
        For i As Integer = 0 To 1
            listPIANOROLL.Add(New PianoRoll("Chord Roll " & (i + 1), False))
            Loger_Fenêtre(listPIANOROLL(5 + i).F1, Onglets(i))
            listPIANOROLL(5 + i).F1.MainMenuStrip.Visible = False
        Next
        AddHandler TabControl4.Selected, AddressOf ChordRoll_Selected
    End Sub

    Private Sub ChordRoll_Selected(ByVal sender As Object, ByVal e As TabControlEventArgs)
        Dim Index As Integer = -1
        If e.TabPage Is Tab_ChordRoll1 Then Index = 5
        If e.TabPage Is Tab_ChordRoll2 Then Index = 6
        If Index < 0 Then Exit Sub
        listPIANOROLL(Index).PListAcc = Trim(Det_ListAcc())
        listPIANOROLL(Index).PListGam = Trim(Det_ListGam())
        listPIANOROLL(Index).PListMarq = Trim(Det_ListMarq())
        listPIANOROLL(Index).PListTon = Trim(Det_ListTon())
        listPIANOROLL(Index).F1_Refresh()
        listPIANOROLL(Index).Maj_CalquesMIDI()
    End Sub

    Private Sub DRUMS_Création()
        Drums = New DrumEdit(10)
        Drums.PLangue = LangueIHM
        Drums.PNbMesures = 60
        Drums.PMétrique = "4/4"
        Drums.PnbRépétitionMax = 16
        Drums.PListAcc = Det_ListAcc()
        Drums.PListMarq = Det_ListMarq()
        Drums.Construction_F2()
        Loger_Fenêtre(Drums.F2, Tab_DrumEdit)
    End Sub

    Private Sub MIXAGE_Création()
        Mix = New Mixage
        Mix.Dock = DockStyle.Fill
        Tab_Mix.Controls.Add(Mix)
        AddHandler Mix.Send.Click, Sub() Send_AllVolumes()
    End Sub

    Private Sub AUTOMATION_Création()
        Automation1 = New Automation
        Automation1.Dock = DockStyle.Fill
        TabPage4.Controls.Add(Automation1)
    End Sub

    ' Grilles des motifs Perso 1 à 6 (MotifsPerso(0 à 5)) sur les sous-onglets de "Perso" :
    ' une colonne par pas (1 à 16), une ligne par voix de l'accord (ligne 1 = V1, la plus grave),
    ' comme le moteur d'arpèges les lit. Grid22 désigne la grille du sous-onglet montré.
    Private Sub MOTIFSPERSO_Création()
        Dim Onglets() As TabPage = {TabPage10, TabPage11, TabPage12, TabPage13, TabPage14, TabPage15}
        Dim i, r, c As Integer
        MotifsPerso = New List(Of Grid)
        For i = 0 To 5
            MotifsPerso.Add(New Grid)
            MotifsPerso(i).Rows = 9
            MotifsPerso(i).Cols = 17
            MotifsPerso(i).Column(0).Width = 40
            For c = 1 To 16
                MotifsPerso(i).Column(c).Width = 30
                MotifsPerso(i).Cell(0, c).Text = Convert.ToString(c)
            Next
            For r = 1 To 8
                MotifsPerso(i).Cell(r, 0).Text = "V" & r
            Next
            MotifsPerso(i).Range(0, 0, 8, 16).Locked = True
            MotifsPerso(i).Dock = DockStyle.Fill
            MotifsPerso(i).BackColor = Color.White
            Onglets(i).Controls.Add(MotifsPerso(i))
            AddHandler MotifsPerso(i).MouseDown, AddressOf MotifsPerso_MouseDown
        Next
        Grid22 = MotifsPerso(0)
        AddHandler TabControl1.SelectedIndexChanged, Sub() Grid22 = MotifsPerso(TabControl1.SelectedIndex)
    End Sub

    ' Un clic sur un pas l'écrit ("*", couleur Couleur_Notes) ou l'efface.
    Private Sub MotifsPerso_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim G As Grid = CType(sender, Grid)
        If e.Button <> MouseButtons.Left Or G.MouseRow < 1 Or G.MouseCol < 1 Then Exit Sub
        With G.Cell(G.MouseRow, G.MouseCol)
            If Trim(.Text) = "*" Then
                .Text = ""
                .BackColor = Color.White
            Else
                .Text = "*"
                .BackColor = Couleur_Notes
            End If
        End With
    End Sub

    ' Piano roll (0 à 4) d'une page de TabControl4 : pages 1-3 et 5-6 ; -1 pour les autres pages.
    Private Function Det_PianoRollOnglet(ByVal Page As Integer) As Integer
        Return Array.IndexOf(New Integer() {1, 2, 3, 5, 6}, Page)
    End Function

End Class
