Imports System.Reflection
Imports HyperArp.Harmonie

' Onglets d'harmonie : tableau des tonalités, cadences, substitutions, modulations, tonalité.
Public Class HarmonieTabsTests

    Private Const Drapeaux As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic

    Private Function Labels(ByVal f As HyperArp.Form1, ByVal Nom As String) As List(Of Label)
        Return CType(Programme.Champ(f, Nom), List(Of Label))
    End Function

    Private Function Textes(ByVal L As IEnumerable(Of Label)) As String
        Return String.Join("|", L.Select(Function(x) x.Text))
    End Function

    ' Bouton de souris enfoncé sur une étiquette, comme le reçoit son gestionnaire MouseDown.
    Private Sub Appuyer(ByVal f As HyperArp.Form1, ByVal Gestionnaire As String, ByVal Lab As Label, ByVal Bouton As MouseButtons)
        Programme.Appeler(f, Gestionnaire, Lab, New MouseEventArgs(Bouton, 1, 5, 5, 0))
    End Sub

    ' Clic gauche sur une cellule : MouseDown (la grille retient la cellule), MouseUp puis Click.
    Private Sub Cliquer(ByVal g As FlexCell.Grid, ByVal Lig As Integer, ByVal Col As Integer)
        Dim p = Programme.CentreCellule(g, Lig, Col)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0)
        GetType(Control).GetMethod("OnMouseDown", Drapeaux).Invoke(g, {e})
        GetType(Control).GetMethod("OnMouseUp", Drapeaux).Invoke(g, {e})
        GetType(Control).GetMethod("OnClick", Drapeaux).Invoke(g, {EventArgs.Empty})
    End Sub

    ' Un accord glissé à la souris (Xvfb) depuis chaque onglet s'écrit une fois, dans la colonne
    ' où il tombe, avec son degré ; les éditeurs reçoivent la nouvelle liste. La case « ___ »
    ' du tableau ne se glisse pas.
    <Fact>
    Public Sub ChaqueOngletGlisseSonAccordUneFoisLàOùIlTombe()
        Dim f = Programme.Démarrer()
        Try
            Dim Pile = CType(Programme.Champ(f, "PileAnnulation"), IList)
            Dim n = Pile.Count
            Dim Tons = Labels(f, "TabTons")
            Programme.Glisser(Tons(3), f.Grid2, 2, 2)
            Assert.Equal("F", TableEventH(2, 1, 1).Accord)
            Assert.Equal(3, TableEventH(2, 1, 1).Degré)
            Assert.Equal("Fa", f.Grid2.Cell(2, 2).Text)
            Assert.Equal("", f.Grid2.Cell(2, 3).Text)
            Assert.Equal(n + 1, Pile.Count)
            Assert.Equal("1.1.1,C;2.1.1,F", f.Drums.PListAcc)

            f.TabControl2.SelectedIndex = 1
            Programme.Glisser(Labels(f, "TabCad")(3), f.Grid2, 2, 3)
            Assert.Equal("G", TableEventH(3, 1, 1).Accord)
            Assert.Equal(4, TableEventH(3, 1, 1).Degré)
            Assert.Equal(n + 2, Pile.Count)

            ' Sol cliqué dans les cadences : sa substitution « ton mineur » est Mi m.
            f.TabControl2.SelectedIndex = 2
            Programme.Glisser(Labels(f, "LabSubsti")(0), f.Grid2, 2, 4)
            Assert.Equal("E m", TableEventH(4, 1, 1).Accord)
            Assert.Equal(n + 3, Pile.Count)
            Assert.Equal("1.1.1,C;2.1.1,F;3.1.1,G;4.1.1,E m", f.listPIANOROLL(0).PListAcc)

            f.TabControl2.SelectedIndex = 0
            f.ComboBox23.SelectedIndex = 3
            Programme.Glisser(Tons.First(Function(l) l.Text = "___"), f.Grid2, 2, 5)
            Assert.Equal("", f.Grid2.Cell(2, 5).Text)
            Assert.Equal(n + 3, Pile.Count)
        Finally
            f.Close()
        End Try
    End Sub

    ' Le chemin de modulation (pivot, 2e accord, V7, I) se glisse dans Grid2 avec la tonalité de
    ' chaque accord ; Ctrl + clic l'écoute.
    <Fact>
    Public Sub LeCheminDeModulationSeGlisseEtSÉcoute()
        Dim Journal As String = IO.Path.GetTempFileName()
        Environment.SetEnvironmentVariable("MIDI_STUB_LOG", Journal)
        Dim f = Programme.Démarrer()
        Try
            Dim Modul = Labels(f, "LabModulat")
            f.TabControl2.SelectedIndex = 3
            Cliquer(f.Grid2, 2, 1)
            Cliquer(f.Grid5, 3, 4)
            Assert.Equal("C|C|D 7|G", Textes(Modul))
            IO.File.WriteAllText(Journal, "")
            Dim p = Modul(2).PointToScreen(New Point(5, 5))
            Programme.Geste(String.Format("mousemove {0} {1} keydown ctrl click 1 keyup ctrl", p.X, p.Y))
            Assert.Contains("NoteOn ch=0 pitch=66", IO.File.ReadAllText(Journal))

            Programme.Glisser(Modul(2), f.Grid2, 2, 2)
            Assert.Equal("D 7", TableEventH(2, 1, 1).Accord)
            Assert.Equal("G Maj", TableEventH(2, 1, 1).Gamme)
            Assert.Equal("G Maj", TableEventH(2, 1, 1).Tonalité)
            Assert.Equal(4, TableEventH(2, 1, 1).Degré)

            ' Do pris comme VI de Mi mineur harmonique ; le pivot reste dans Do majeur.
            Cliquer(f.Grid2, 2, 1)
            Cliquer(f.Grid5, 4, 6)
            Programme.Glisser(Modul(1), f.Grid2, 2, 3)
            Assert.Equal("E MinH", TableEventH(3, 1, 1).Gamme)
            Assert.Equal("G Maj", TableEventH(3, 1, 1).Tonalité)
            Assert.Equal(5, TableEventH(3, 1, 1).Degré)
            Cliquer(f.Grid2, 2, 1)
            Cliquer(f.Grid5, 4, 6)
            Programme.Glisser(Modul(0), f.Grid2, 2, 4)
            Assert.Equal("C Maj", TableEventH(4, 1, 1).Gamme)
            Assert.Equal(0, TableEventH(4, 1, 1).Degré)
        Finally
            f.Close()
            IO.File.Delete(Journal)
        End Try
    End Sub

    <Fact>
    Public Sub SolMajeurMontreSesAccordsPuisLesSeptièmes()
        Dim f = Programme.Démarrer()
        Try
            Dim Tons = Labels(f, "TabTons")
            f.ComboBox1.SelectedIndex = 6
            Assert.Equal("Mi Mineur", f.ComboBox2.Text)
            Assert.Equal("Sol|La m|Si m|Do|Ré|Mi m|Fa# mb5", Textes(Tons.Take(7)))
            Assert.Equal("Mi m", Tons(7).Text)
            Assert.Equal(DicoCouleur("Sol"), Tons(0).BackColor)

            f.ComboBox23.SelectedIndex = 1
            Assert.Equal("Sol M7|La m7|Si m7|Do M7|Ré 7|Mi m7|Fa# m7b5", Textes(Tons.Take(7)))

            ' La relative mineure choisie ramène la majeure et sa table.
            f.ComboBox2.SelectedIndex = 8
            Assert.Equal("Fa Majeur", f.ComboBox1.Text)
            Assert.Equal("Fa M7", Tons(0).Text)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub RenversementEtOctaveDuTableauGardésPourLAccordDéposé()
        Dim f = Programme.Démarrer()
        Try
            Dim Tons = Labels(f, "TabTons")
            ' Clic droit sur Sol (V de Do) : marqué en rouge, menu ouvert.
            Appuyer(f, "TabTons_MouseDown", Tons(4), MouseButtons.Right)
            Assert.Equal(Color.Red, Tons(4).BackColor)
            f.Renversement2.PerformClick()
            f.OctavePlus1.PerformClick()
            f.ContextMenuStrip1.Close()
            Assert.Equal(1, TableCoursAcc(0, 4).RenvChoisi)
            Assert.Equal("+1", TableCoursAcc(0, 4).Octave)
            Assert.Equal(0, TableCoursAcc(0, 3).RenvChoisi)

            ' Le menu rouvert sur un autre accord montre le sien, puis de nouveau celui de Sol.
            Appuyer(f, "TabTons_MouseDown", Tons(3), MouseButtons.Right)
            Assert.True(f.Renversement1.Checked)
            f.ContextMenuStrip1.Close()
            Appuyer(f, "TabTons_MouseDown", Tons(4), MouseButtons.Right)
            Assert.True(f.Renversement2.Checked)
            Assert.True(f.OctavePlus1.Checked)
            f.ContextMenuStrip1.Close()

            ' Sol déposé : la voix part de sa tierce (1er renversement), une octave plus haut.
            Programme.Déposer(f, Tons(4).Text, 2)
            Assert.Equal("G", TableEventH(2, 1, 1).Accord)
            Assert.Equal("b4", TableEventH(2, 1, 1).Racine)
            Assert.Equal("b4", f.Grid2.Cell(12, 2).Text)

            ' RAZ des marques : plus d'accord rouge ni marqué.
            Programme.Appeler(f, "RAZ_CouleurMarquée")
            Assert.Equal(Couleur_Accord_Majeur, Tons(4).BackColor)
            Assert.False(TableCoursAcc(0, 4).Marqué)
        Finally
            TableCoursAcc(0, 4) = New CoursAcc
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ChaqueCadenceMontreSesAccordsQuiSeDéposentDansLaGrille()
        Dim f = Programme.Démarrer()
        Try
            Dim Cad = Labels(f, "TabCad")
            Dim Deg = Labels(f, "TabCadDegrés")
            f.TabControl2.SelectedIndex = 1
            For Each Combo In {f.ComboBox3, f.ComboBox4}
                For i = 0 To Combo.Items.Count - 1
                    Combo.SelectedIndex = i
                    Dim Nom As String = Combo.Text
                    Assert.True(Deg(0).Text <> "", Nom)
                    For k = 0 To 4
                        Assert.True((Deg(k).Text = "") = (Cad(k).Text = ""), Nom)
                        Assert.NotEqual("___", Cad(k).Text)
                    Next
                    Programme.Déposer(f, Cad(1).Text, 2)
                    Assert.Equal(TradAcc_LatAngl(Cad(1).Text), TableEventH(2, 1, 1).Accord)
                    Assert.Equal(Cad(1).Text, f.Grid2.Cell(2, 2).Text)
                Next
            Next

            f.ComboBox3.SelectedIndex = 0
            Assert.Equal("Anatole", f.Label28.Text)
            Assert.Equal("I|VI|II|V|", Textes(Deg))
            Assert.Equal("Do|La m|Ré m|Sol|", Textes(Cad))
            f.ComboBox4.SelectedIndex = 0
            Assert.Equal("La m|Fa|Si mb5|Mi|", Textes(Cad))
            f.ComboBox4.SelectedIndex = 3
            Assert.Equal("Hispanique", f.Label28.Text)
            Assert.Equal("La m|Sol|Fa|Mi|", Textes(Cad))
            ' En 4 puis 3 notes, chaque accord est gardé à la place de CAD_LabelCours : VI 0, V 4,
            ' IV 3, III 2.
            For Each Taille In {1, 0}
                f.ComboBox6.SelectedIndex = Taille
                For k = 0 To 3
                    Assert.Equal(TradAcc_LatAngl(Cad(k).Text), CAD_TableCoursAcc({0, 4, 3, 2}(k)).Accord)
                Next
            Next

            ' Clic milieu : Mi vient du Ve degré de La mineur harmonique.
            Dim Messages = Programme.RépondreDialogues("Oui")
            Appuyer(f, "TabCad_MouseDown", Cad(3), MouseButtons.Middle)
            Assert.Contains("degré V de la gamme La MinH", Messages.Single())
            ' Sol (V), déposé : tonalité et gamme de Do majeur, gardées en anglais.
            Appuyer(f, "TabCad_MouseDown", Cad(1), MouseButtons.Middle)
            Programme.Déposer(f, Cad(1).Text, 2)
            Assert.Equal("C Maj", TableEventH(2, 1, 1).Tonalité)
            Assert.Equal("C Maj", TableEventH(2, 1, 1).Gamme)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub RenversementEtOctaveDeCadenceGardésParAccord()
        Dim f = Programme.Démarrer()
        Try
            Dim Cad = Labels(f, "TabCad")
            f.TabControl2.SelectedIndex = 1
            f.ComboBox3.SelectedIndex = 4 ' 2-5-1 : Do Ré m Sol Do
            Appuyer(f, "TabCad_MouseDown", Cad(2), MouseButtons.Right)
            f.CAD_Renversement3.PerformClick()
            f.CAD_OctaveMoins1.PerformClick()
            f.ContextMenuStrip4.Close()
            Assert.Equal(2, CAD_TableCoursAcc(4).RenvChoisi)
            Assert.Equal("-1", CAD_TableCoursAcc(4).Octave)
            Assert.Equal(2, CAD_TableCoursAcc(4).OctaveChoisie)

            Appuyer(f, "TabCad_MouseDown", Cad(1), MouseButtons.Right)
            Assert.True(f.CAD_Renversement1.Checked)
            Assert.True(f.CAD_Octave0.Checked)
            f.ContextMenuStrip4.Close()
            Appuyer(f, "TabCad_MouseDown", Cad(2), MouseButtons.Right)
            Assert.True(f.CAD_Renversement3.Checked)
            Assert.True(f.CAD_OctaveMoins1.Checked)
            f.ContextMenuStrip4.Close()

            ' Sol déposé : la voix part de sa quinte (2e renversement), une octave plus bas.
            Programme.Déposer(f, Cad(2).Text, 3)
            Assert.Equal("d2", TableEventH(3, 1, 1).Racine)
        Finally
            CAD_TableCoursAcc(4) = New CoursAcc
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub UnAccordCliquéMontreSesSubstitutsEtSesModulations()
        Dim f = Programme.Démarrer()
        Try
            Dim Subst = Labels(f, "LabSubsti")
            Dim Modul = Labels(f, "LabModulat")

            ' Do, 1re colonne de la grille : relative, voisins diatoniques, dominante.
            Cliquer(f.Grid2, 2, 1)
            Assert.Equal("C", f.Label67.Text)
            Assert.Equal("A m|A m|E m|G", Textes(Subst))

            ' Les tonalités voisines qui contiennent Do, sans Do majeur lui-même.
            Assert.Equal("C", f.Label33.Text)
            Dim Clés = Enumerable.Range(2, 6).Select(Function(r) f.Grid5.Cell(r, 0).Text)
            Assert.Equal("F Maj|G Maj|E MinH|F MinH|F MinM|G MinM", String.Join("|", Clés))
            Assert.Equal("G|A m|B m|C|D|E m|F# mb5", String.Join("|", Enumerable.Range(1, 7).Select(Function(c) f.Grid5.Cell(3, c).Text)))

            ' Do pris dans Sol majeur : pivot Do, puis la cadence Ré 7 - Sol.
            Cliquer(f.Grid5, 3, 4)
            Assert.Equal("C|C|D 7|G", Textes(Modul))
            Assert.Equal("G Maj", f.Label79.Text)

            ' Accord de cadence cliqué : Mi (V de La mineur harmonique) n'a pas de relative.
            f.TabControl2.SelectedIndex = 1
            f.ComboBox4.SelectedIndex = 3
            Appuyer(f, "TabCad_MouseDown", Labels(f, "TabCad")(3), MouseButtons.Right)
            f.ContextMenuStrip4.Close()
            Assert.Equal("E", f.Label67.Text)
            Assert.Equal("N/A", Subst(0).Text)
            Assert.Equal("B", Subst(3).Text)
            Assert.Equal("E", f.Label33.Text)
            Assert.Equal("A MinH", f.Label32.Text)

            ' La m de Sol majeur posé dans la grille puis cliqué : relative Fa# (et non Solb).
            f.TabControl2.SelectedIndex = 0
            f.ComboBox1.SelectedIndex = 6
            Dim Tons = Labels(f, "TabTons")
            Appuyer(f, "TabTons_MouseDown", Tons(1), MouseButtons.Right)
            f.ContextMenuStrip1.Close()
            Programme.Déposer(f, Tons(1).Text, 2)
            Cliquer(f.Grid2, 2, 2)
            Assert.Equal("A m", f.Label67.Text)
            Assert.Equal("F# mb5|F# mb5|C|E", Textes(Subst))
            Assert.Equal("G Maj", f.Label32.Text)

            ' Un clic dans le tableau des tonalités suffit : Si m (III de Sol).
            Appuyer(f, "TabTons_MouseDown", Tons(2), MouseButtons.Right)
            f.ContextMenuStrip1.Close()
            Assert.Equal("B m", f.Label67.Text)
            Assert.Equal("G|G|D|F#", Textes(Subst))
        Finally
            f.Close()
        End Try
    End Sub

End Class
