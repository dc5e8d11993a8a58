' These tests drive the tab editors of the main window as a user would: the piano roll, loaded
' from a project file and then transposed, the drum grid with undo, the mixer volume switches and
' the Perso motif grid. Each test starts its own window with Programme.Démarrer and closes it in
' Finally. Cliquer turns a grid cell into pixel coordinates and raises the grid's mouse-down
' handler directly, so no real pointer is needed.
Imports System.IO
Imports System.Reflection

' Les éditeurs des onglets : piano rolls, mixage, motifs Perso.
Public Class EditeursTests

    ' Un clic gauche sur la cellule (Ligne, Col) d'une grille, comme la souris le donne.
    Friend Shared Sub Cliquer(ByVal G As FlexCell.Grid, ByVal Ligne As Integer, ByVal Col As Integer)
        ' The click point is the sum of the widths of columns 0 to Col - 1 and of the heights of
        ' rows 0 to Ligne - 1, plus 3 pixels to land inside the cell; for Col 5 it sums columns 0
        ' to 4.
        Dim x As Integer = 0, y As Integer = 0
        For c As Integer = 0 To Col - 1 : x += G.Column(c).Width : Next
        For r As Integer = 0 To Ligne - 1 : y += G.Row(r).Height : Next
        ' OnMouseDown is protected on Control, hence the non-public instance lookup; invoking it
        ' fires the grid's MouseDown as a real click would.
        Dim OnMouseDown As MethodInfo = GetType(Control).GetMethod("OnMouseDown", BindingFlags.Instance Or BindingFlags.NonPublic)
        OnMouseDown.Invoke(G, New Object() {New MouseEventArgs(MouseButtons.Left, 1, x + 3, y + 3, 0)})
    End Sub

    <Fact>
    Public Sub NotesDuProjetVontAuPianoRoll0()
        ' Chaque ligne du projet est entourée d'un caractère à chaque bout, que ReadLine enlève.
        Dim Fichier As String = Path.GetTempFileName()
        ' In each note field the first value is the pitch (Hauteur) and the second is the start
        ' (Début), as the asserts on 67;16 show; Det_LigneNotes must give the text back unchanged.
        File.WriteAllLines(Fichier, {"""Notes,60;0;4;100,67;16;8;90"""})
        Dim f As HyperArp.Form1 = Programme.Démarrer()
        Try
            ' Ouvrir2 reads the path set in FichierEntréSurClic; the temporary file is deleted in
            ' Finally.
            Programme.FixerChamp(f, "FichierEntréSurClic", Fichier)
            Programme.Appeler(f, "Ouvrir2")
            Dim Roll As HyperArp.PianoRoll = f.listPIANOROLL(0)
            Assert.Equal(2, Roll.ListNotes.Count)
            Assert.Equal(67, Roll.ListNotes(1).Hauteur)
            Assert.Equal(16, Roll.ListNotes(1).Début)
            Assert.Equal("Notes,60;0;4;100,67;16;8;90", Roll.Det_LigneNotes())
        Finally
            f.Close()
            File.Delete(Fichier)
        End Try
    End Sub

    <Fact>
    Public Sub TranspositionDesNotesDansLesMesuresChoisies()
        Dim f As HyperArp.Form1 = Programme.Démarrer()
        Try
            Dim Roll As HyperArp.PianoRoll = f.listPIANOROLL(0)
            ' Une note en mesure 1, une en mesure 2.
            Roll.Charger_Notes("Notes,120;0;4;100,60;16;4;100")
            ' Starts 0 and 16 put the notes in measures 1 and 2. A transposition of 8 is refused
            ' for measure 1, whose 120 would become 128, past 127, the highest MIDI note. It is
            ' allowed for measure 2, where 60 becomes 68.
            Assert.False(Roll.Pré_VérifTransp(1, 1, 8))
            Assert.True(Roll.Pré_VérifTransp(2, 2, 8))
            Roll.ActionTransposer(2, 2, 8)
            Assert.Equal("Notes,120;0;4;100,68;16;4;100", Roll.Det_LigneNotes())
            ' AnnulerData2 undoes the transposition, bringing the second note back to 60.
            Roll.AnnulerData2()
            Assert.Equal(60, Roll.ListNotes(1).Hauteur)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AnnulerDansOngletBatterie()
        Dim f As HyperArp.Form1 = Programme.Démarrer()
        Try
            ' The drum editor tab is selected first; the grid is then taken as the first
            ' FlexCell.Grid on Drums.F2.
            CType(Programme.Champ(f, "_TabControl4"), TabControl).SelectedTab = Programme.Champ(f, "_Tab_DrumEdit")
            Dim G As FlexCell.Grid = f.Drums.F2.Controls.OfType(Of FlexCell.Grid)().First()
            ' Ligne 3 : grosse caisse ; colonne 5 : mesure 1, temps 2, pas 1.
            Cliquer(G, 3, 5)
            ' Row 3, column 5 lands on measure 1, beat 2, step 1, which must hold "x" after the
            ' click and "" after Annuler.
            Assert.Equal("x", f.Drums(False, 1, 1, 2, 1))
            CType(Programme.Champ(f, "_AnnulerToolStripMenuItem"), ToolStripMenuItem).PerformClick()
            Assert.Equal("", f.Drums(False, 1, 1, 2, 1))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub VolumeDuMixageLuParLeMoteur()
        Dim f As HyperArp.Form1 = Programme.Démarrer()
        Try
            ' The engine reads the mixer slider value back as the string "64".
            f.Mix.PisteVolume(2).Value = 64
            Assert.Equal("64", f.Récup_Volume(2))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub InterrupteursDuMixage()
        Dim f As HyperArp.Form1 = Programme.Démarrer()
        Try
            Dim Mix As HyperArp.Mixage = f.Mix
            ' Setting Checked does not raise MouseClick, so the handler is called by hand; it
            ' enables track 0 and Send but leaves track 6 off until AutresV is checked.
            Assert.False(Mix.PisteVolume(0).Enabled)
            Mix.AutorisVol.Checked = True
            Mix.AutorisVol_MouseClick(Mix.AutorisVol, Nothing)
            Assert.True(Mix.PisteVolume(0).Enabled)
            Assert.True(Mix.Send.Enabled)
            Assert.False(Mix.PisteVolume(6).Enabled)
            Mix.AutresV.Checked = True
            Assert.True(Mix.PisteVolume(6).Enabled)
            ' Retirer l'autorisation décoche AutresV, qui coupe aussi les autres volumes.
            Mix.AutorisVol.Checked = False
            ' Removing the permission and running the handler again unchecks AutresV, which
            ' disables track 6 as well.
            Mix.AutorisVol_MouseClick(Mix.AutorisVol, Nothing)
            Assert.False(Mix.AutresV.Checked)
            Assert.False(Mix.PisteVolume(6).Enabled)
            Assert.False(Mix.PisteVolume(0).Enabled)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ClicSurUnPasPersoEcritEtoile()
        Dim f As HyperArp.Form1 = Programme.Démarrer()
        Try
            Dim G As FlexCell.Grid = f.MotifsPerso(0)
            Cliquer(G, 2, 3)
            Assert.Equal("*", G.Cell(2, 3).Text)
            ' Colors are compared through ToArgb because Color equality also compares the name, so
            ' a named color differs from the same ARGB value built any other way.
            Assert.Equal(HyperArp.Couleur_Notes.ToArgb, G.Cell(2, 3).BackColor.ToArgb)
            ' A second click on the same step clears it.
            Cliquer(G, 2, 3)
            Assert.Equal("", G.Cell(2, 3).Text)
        Finally
            f.Close()
        End Try
    End Sub

End Class
