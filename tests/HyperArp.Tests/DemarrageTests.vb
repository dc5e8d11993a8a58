' Démarrage : la fenêtre principale s'ouvre avec ses onglets construits.
Public Class DemarrageTests

    <Fact>
    Public Sub FenêtreConstruiteAvecDoEnColonne1()
        ' Each test starts its own main window through Programme.Démarrer and closes it in
        ' Finally, so a failed assert does not leave the window open for the next test.
        Dim f = Programme.Démarrer()
        Try
            Assert.True(f.Visible)
            ' Grid2 : colonnes 1 à 60, lignes 0 à 12 ; "C" écrit en colonne 1 en Do majeur.
            Assert.Equal(61, f.Grid2.Cols)
            ' Column 0 plus columns 1 to 60 gives the 61 counted above; header row 0 numbers the
            ' columns, so column 60 reads "60".
            Assert.Equal(13, f.Grid2.Rows)
            Assert.Equal("60", f.Grid2.Cell(0, 60).Text)
            ' The stored chord of the first event is checked in letters, while the grid cell only
            ' has to be non-blank, since its text follows the interface language ("Do" in French,
            ' "C" in English, as the language test shows).
            Assert.Equal("C", HyperArp.Harmonie.TableEventH(1, 1, 1).Accord)
            Assert.NotEqual("", Trim(f.Grid2.Cell(2, 1).Text))
            Assert.Equal(7, f.ComboBox1.SelectedIndex)

            ' Onglet des tonalités : 21 accords, la tonique en premier.
            Dim TabTons = CType(Programme.Champ(f, "TabTons"), List(Of Label))
            ' The 21 labels are three rows of seven degrees, index = row * 7 + degree, so the last
            ' one, 20, is row 2, degree VII and must sit on Panel8.
            Assert.Equal(21, TabTons.Count)
            Assert.All(TabTons, Sub(l) Assert.NotEqual("", Trim(l.Text)))
            Assert.Equal(HyperArp.Harmonie.TradAcc_AnglLat(HyperArp.Harmonie.TableGlobalAcc(0, 0, 0)), TabTons(0).Text)
            Assert.Same(f.Panel8, TabTons(20).Parent)

            ' Progressions, Substitutions, Modulations.
            Assert.Equal(5, CType(Programme.Champ(f, "TabCad"), List(Of Label)).Count)
            Assert.NotEqual("", Trim(CType(Programme.Champ(f, "TabCad"), List(Of Label))(0).Text))
            ' And, not AndAlso, evaluates all three counts even when one fails; ComboBox6 must
            ' hold exactly two items.
            Assert.True(f.ComboBox3.Items.Count > 0 And f.ComboBox4.Items.Count > 0 And f.ComboBox6.Items.Count = 2)
            Assert.Equal(4, f.LabSubsti.Count)
            Assert.Equal(4, f.LabModulat.Count)
            Assert.Equal(4, f.RadioModulat.Count)
            Assert.Equal(8, f.Grid5.Cols)

            ' Sept variations de six blocs, chacun avec sa liste de programmes.
            Assert.Equal(7, f.TabControl5.TabPages.Count)
            For Each p As TabPage In f.TabControl5.TabPages
                ' Seven pages of six panels give the 42 program combo boxes counted next.
                Assert.Equal(6, p.Controls.OfType(Of Panel)().Count())
            Next
            Assert.Equal(42, CType(Programme.Champ(f, "PistePRG"), List(Of ComboBox)).Count)
            Assert.Equal("120", CStr(f.Tempo.Value))
            Assert.NotEqual("0", f.TextBox2.Text)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SoloNeLaisseJouerQueLaPisteDuBloc()
        Dim f = Programme.Démarrer()
        Try
            Dim SoloBout = f.SoloBout
            Dim SelBloc = f.SelBloc
            ' Piste maps a block index 0 to 41 to its MIDI track through the form's
            ' Det_IndexPisteMidi, so blocks that share a track can be compared.
            Dim Piste = Function(k As Integer) CInt(Programme.Appeler(f, "Det_IndexPisteMidi", k))
            ' Releasing the solo button of block 1 must check exactly the blocks whose track
            ' equals block 1's and clear every other SelBloc.
            Programme.Appeler(f, "SoloBout_MouseUp", SoloBout(1), New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
            Assert.True(f.SoloCours2)
            For k = 0 To 41
                Assert.Equal(Piste(k) = Piste(1), SelBloc(k).Checked)
            Next
            Assert.Equal("True", f.Récup_Mute(Piste(1), 0))

            ' Un clic sur PISTE pendant le solo le termine : chaque bloc reprend son choix.
            Programme.Appeler(f, "PisteMute_MouseDown", f.PisteMute(3), New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
            f.PisteMute(3).Checked = False
            Assert.False(f.SoloCours2)
            Assert.False(SelBloc(3).Checked)
            Assert.True(SelBloc(4).Checked)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub MotifChoisiEstLuParRécupMotif()
        Dim f = Programme.Démarrer()
        Try
            Dim PisteMotif = CType(Programme.Champ(f, "PisteMotif"), List(Of ComboBox))
            ' Index 6 of the motif list is the first Perso motif: the block's button and the
            ' engine's Récup_Motif for its track both read "Perso 1".
            PisteMotif(0).SelectedIndex = 6
            Dim BoutMotif = CType(Programme.Champ(f, "BoutMotif"), List(Of HyperArp.BoutPerso))
            Assert.Equal("Perso 1", BoutMotif(0).Text)
            Assert.Equal("Perso 1", f.Récup_Motif(CInt(Programme.Appeler(f, "Det_IndexPisteMidi", 0)), 0))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ClicDroitSurUnAccordDeLaTableLeMarqueEtOuvreSonMenu()
        Dim f = Programme.Démarrer()
        Try
            Dim TabTons = CType(Programme.Champ(f, "TabTons"), List(Of Label))
            ' Ligne 1 (mineur harmonique), degré II.
            Programme.Appeler(f, "TabTons_MouseDown", TabTons(8), New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))
            Assert.Equal(Color.Red, TabTons(8).BackColor)
            Assert.True(HyperArp.Harmonie.TableCoursAcc(1, 1).Marqué)
            Assert.Equal(TabTons(8).Text, f.Accord1.Text)
            Assert.Equal(8, CInt(f.Accord11_1.Tag))
            Assert.Equal("A MinH", Programme.Champ(f, "Entrée_Gamme"))
            Assert.True(f.ContextMenuStrip1.Visible)
            ' The menu is closed before marking again, so the next right click opens it afresh.
            f.ContextMenuStrip1.Close()

            ' Le marquage suivant efface le précédent.
            Programme.Appeler(f, "TabTons_MouseDown", TabTons(0), New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))
            Assert.Equal(Color.Red, TabTons(0).BackColor)
            Assert.NotEqual(Color.Red, TabTons(8).BackColor)
            Assert.Equal("C Maj", Programme.Champ(f, "Entrée_Gamme"))
            f.ContextMenuStrip1.Close()
        Finally
            f.Close()
        End Try
    End Sub

End Class
