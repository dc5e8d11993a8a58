' Tests editing of the chord grid Grid2 by driving the form through its menus, buttons and
' simulated mouse events, then checking both the visible cells and the shared table
' HyperArp.Harmonie.TableEventH. The private helpers send grid clicks through reflection, set the
' degree before dropping a chord, select column ranges on the chord row, and answer modal dialogs
' from a polling timer. Each test starts its own form with Programme.Démarrer and closes it in
' Finally, so a failed assertion still releases the window, its timers and any temporary file.
Imports System.Reflection

' Edition de la grille des accords Grid2 : écriture, annulation, copier / couper / coller, effacer,
' transposition, gamme, marqueurs, zoom et délimiteurs.
Public Class GrilleTests

    ''' <summary>
    ''' Instance plus NonPublic reaches protected Control members such as OnMouseDown; the
    ''' MessageBox reader below adds Public to this set.
    ''' </summary>
    Private Const Drapeaux As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic

    ' Clic de souris sur une cellule, comme le reçoit la grille.
    Private Sub Cliquer(ByVal g As FlexCell.Grid, ByVal Lig As Integer, ByVal Col As Integer, ByVal Bouton As MouseButtons)
        Dim p = Programme.CentreCellule(g, Lig, Col)
        Dim e As New MouseEventArgs(Bouton, 1, p.X, p.Y, 0)
        ' OnMouseDown and OnMouseUp are protected, so they are invoked by reflection, in
        ' press-then-release order, with the same event, so the grid's handlers see one click at
        ' the centre of cell (Lig, Col).
        GetType(Control).GetMethod("OnMouseDown", Drapeaux).Invoke(g, {e})
        GetType(Control).GetMethod("OnMouseUp", Drapeaux).Invoke(g, {e})
    End Sub

    ' Dépose un accord d'un onglet, de degré Degré, sur la colonne.
    Private Sub Déposer(ByVal f As HyperArp.Form1, ByVal Accord As String, ByVal Col As Integer, ByVal Degré As Integer)
        ' The degree must be stored in LabelCours before the drop, because the dropped chord takes
        ' it: Déposer(f, "G 7", 3, 4) gives Ev(3).Degré = 4.
        Programme.FixerChamp(f, "LabelCours", Degré)
        Programme.Déposer(f, Accord, Col)
    End Sub

    Private Sub Sélectionner(ByVal g As FlexCell.Grid, ByVal Col1 As Integer, ByVal Col2 As Integer)
        ' The block spans rows 2 to 2, the chord row only, from column Col1 to Col2; copy, cut,
        ' paste, delete, transposition and scale choice then act on that range.
        Programme.Appeler(g, "SelectBlock", 2, Col1, 2, Col2)
    End Sub

    ' Répond à la boîte de dialogue de type T dès qu'elle s'ouvre.
    Private Function Répondre(Of T As Form)(ByVal Action As Action(Of T)) As Timer
        ' A modal dialog blocks the PerformClick that opened it, but its message loop still raises
        ' this 50 ms Tick, so the answer comes from here; the caller must Stop the returned timer,
        ' or it keeps acting on every later dialog of type T.
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                ' The list is copied first because Action may close a form and
                                ' change OpenForms during the loop; hidden forms are skipped.
                                For Each d In Application.OpenForms.OfType(Of T)().ToList()
                                    If d.Visible Then Action(d)
                                Next
                            End Sub
        tm.Start()
        Return tm
    End Function

    Private Function Ev(ByVal Col As Integer) As HyperArp.Harmonie.EventH
        ' Only the entry with second and third indexes at 1 is read for a column; every chord,
        ' degree, scale and root assertion goes through it.
        Return HyperArp.Harmonie.TableEventH(Col, 1, 1)
    End Function

    <Fact>
    Public Sub DéposerTroisAccordsPuisAnnulerLeDernier()
        Dim f = Programme.Démarrer()
        Try
            Déposer(f, "F", 2, 3)
            Déposer(f, "G 7", 3, 4)
            Déposer(f, "A m", 4, 5)
            Assert.Equal("G 7", Ev(3).Accord)
            Assert.Equal("C Maj", Ev(3).Tonalité)
            Assert.Equal(4, Ev(3).Degré)
            Assert.Equal(5, Ev(4).Degré)
            Assert.NotEqual("", f.Grid2.Cell(2, 4).Text)
            ' Column 1 already holds C at start, so the list begins with "1.1.1,C" before the
            ' three dropped chords.
            Assert.Equal("1.1.1,C;2.1.1,F;3.1.1,G 7;4.1.1,A m", Programme.Appeler(f, "Det_ListAcc"))

            f.AnnulerToolStripMenuItem.PerformClick()
            Assert.Equal("", f.Grid2.Cell(2, 4).Text)
            Assert.Equal("", Ev(4).Accord)
            Assert.Equal("G 7", Ev(3).Accord)

            ' Un accord remplacé revient tel qu'il était.
            Déposer(f, "E m", 2, 2)
            ' Undo after replacing F on column 2 must bring back both the chord and its degree 3,
            ' not just clear the cell.
            f.AnnulerToolStripMenuItem.PerformClick()
            Assert.Equal("F", Ev(2).Accord)
            Assert.Equal(3, Ev(2).Degré)
        Finally
            f.Close()
        End Try
    End Sub

    ' Un clic gauche en ligne « Var 1..7 » d'une colonne qui a un accord choisit sa variation,
    ' qu'Annuler rend ; ses blocs jouent cette mesure, et le projet rouvert la montre.
    <Fact>
    Public Sub ClicEnLigneVarChoisitLaVariationDeLAccord()
        Dim Fichier As String = IO.Path.GetTempFileName()
        Dim f = Programme.Démarrer()
        Try
            Déposer(f, "F", 2, 3)
            f.Terme.Value = 2
            ' Only column 2 has a chord, so the click on row 6 there sets variation 2 with its
            ' colour, while the same click on empty column 3 leaves it white.
            Cliquer(f.Grid2, 6, 2, MouseButtons.Left)
            Cliquer(f.Grid2, 6, 3, MouseButtons.Left)
            Assert.Equal(2, Ev(2).NumMagnéto)
            Assert.Equal(HyperArp.Module1.TabCoulMagneto(2), f.Grid2.Cell(6, 2).BackColor)
            Assert.Equal(Color.White, f.Grid2.Cell(6, 3).BackColor)

            ' Le premier bloc de la variation 3 muet : son canal ne joue que la mesure 1.
            Programme.Champ(f, "PisteMute")(12).Checked = False
            ' With the first block of variation 3 no longer muted, the computed events for track
            ' 0's channel must exist and all start before tick 1920, the bound taken here for bar
            ' 1.
            HyperArp.MainArp.CalculArp(False)
            Dim Canal = HyperArp.MainArp.LesPistes(0).Canal
            Dim Notes = HyperArp.MainArp.Evénements.Where(Function(e) e.Genre = "NoteOn" And e.Canal = Canal).ToList()
            Assert.NotEmpty(Notes)
            Assert.All(Notes, Sub(e) Assert.True(e.Temps < 1920, CStr(e.Temps)))

            ' Saving before the undo means the file keeps variation 2; undo resets NumMagnéto to
            ' 0, and reopening must restore 2 and the row 6 colour while row 4 stays white.
            f.FichierEnreg = Fichier
            f.IndicateurEnreg = True
            f.Enregistrer()
            f.AnnulerToolStripMenuItem.PerformClick()
            Assert.Equal(0, Ev(2).NumMagnéto)
            Programme.FixerChamp(f, "FichierEntréSurClic", Fichier)
            Programme.Appeler(f, "Ouvrir2")
            Assert.Equal(2, Ev(2).NumMagnéto)
            Assert.Equal(HyperArp.Module1.TabCoulMagneto(2), f.Grid2.Cell(6, 2).BackColor)
            Assert.Equal(Color.White, f.Grid2.Cell(4, 2).BackColor)
            Assert.Equal(Color.White, f.Grid2.Cell(4, 3).BackColor)
        Finally
            f.Close()
            IO.File.Delete(Fichier)
        End Try
    End Sub

    <Fact>
    Public Sub CopierDeuxColonnesEtLesCollerPlusLoin()
        Dim f = Programme.Démarrer()
        Try
            Déposer(f, "F", 2, 3)
            Déposer(f, "G 7", 3, 4)
            Sélectionner(f.Grid2, 2, 3)
            f.CopierToolStripMenuItem.PerformClick()
            Sélectionner(f.Grid2, 6, 6)
            ' Pasting the two copied columns at column 6 fills 6 and 7 with F and G 7, keeps
            ' degree 4, and leaves the source column 2 unchanged.
            f.CollerToolStripMenuItem.PerformClick()
            Assert.Equal("F", Ev(6).Accord)
            Assert.Equal("G 7", Ev(7).Accord)
            Assert.Equal(4, Ev(7).Degré)
            Assert.NotEqual("", f.Grid2.Cell(2, 7).Text)
            ' Les répétitions suivent : la colonne 3 dure maintenant jusqu'à la colonne 5.
            Assert.Equal("3", f.Grid2.Cell(3, 3).Text)
            Assert.Equal("F", Ev(2).Accord)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CouperUneColonneEtLaCollerAilleurs()
        Dim f = Programme.Démarrer()
        Try
            Déposer(f, "F", 2, 3)
            Déposer(f, "G 7", 3, 4)
            Sélectionner(f.Grid2, 3, 3)
            ' Cut must empty column 3 in both the grid and the table before the paste restores G 7
            ' with degree 4 at column 5.
            f.CouperToolStripMenuItem1.PerformClick()
            Assert.Equal("", f.Grid2.Cell(2, 3).Text)
            Assert.Equal("", Ev(3).Accord)
            Sélectionner(f.Grid2, 5, 5)
            f.CollerToolStripMenuItem1.PerformClick()
            Assert.Equal("G 7", Ev(5).Accord)
            Assert.Equal(4, Ev(5).Degré)
            Assert.NotEqual("", f.Grid2.Cell(2, 5).Text)
        Finally
            f.Close()
        End Try
    End Sub

    ' AccConcentrer : les accords des colonnes 1, 3 et 5 passent en 1, 2 et 3, chacun avec sa
    ' tonalité et sa couleur ; les colonnes d'après sont vides.
    <Fact>
    Public Sub ConcentrerRapprocheLesAccordsAvecLeurTonalité()
        Dim f = Programme.Démarrer()
        Try
            Déposer(f, "F", 3, 3)
            ' Changing Entrée_Tonalité between drops gives the second chord G Maj; after
            ' AccConcentrer each chord keeps its own key and colour, and Ligne -1 marks column 4
            ' as empty.
            Programme.FixerChamp(f, "Entrée_Tonalité", "G Maj")
            Déposer(f, "D", 5, 4)
            Assert.Equal("G Maj", Ev(5).Tonalité)
            f.AccConcentrer()
            Assert.Equal("F", Ev(2).Accord)
            Assert.Equal("C Maj", Ev(2).Tonalité)
            Assert.Equal("D", Ev(3).Accord)
            Assert.Equal("G Maj", Ev(3).Tonalité)
            Assert.Equal(HyperArp.Harmonie.DicoCouleur("G"), f.Grid2.Cell(2, 3).BackColor)
            Assert.Equal(-1, Ev(4).Ligne)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub EffacerRefuseLaPremièreColonne()
        Dim f = Programme.Démarrer()
        Dim Textes As New List(Of String)
        ' La boîte d'avertissement est un MessageBox : on la ferme en gardant son texte.
        Dim tm = Répondre(Of Form)(Sub(d)
                                       If d.GetType().Name.Contains("MessageBox") Then
                                           ' Every string field, public or not, is collected, so
                                           ' the assertion finds the warning text whichever field
                                           ' holds it.
                                           For Each Ch In d.GetType().GetFields(Drapeaux Or BindingFlags.Public)
                                               If Ch.FieldType Is GetType(String) Then Textes.Add(CStr(Ch.GetValue(d)))
                                           Next
                                           d.Close()
                                       End If
                                   End Sub)
        Try
            Sélectionner(f.Grid2, 1, 1)
            f.EffacerToolStripMenuItem.PerformClick()
            ' Deleting column 1 is refused: its C chord stays in the table and in the grid.
            Assert.Equal("C", Ev(1).Accord)
            Assert.NotEqual("", f.Grid2.Cell(2, 1).Text)
            Assert.Contains(Textes, Function(t) t.Contains("Il n'est pas possible de supprimer la première colonne."))
        Finally
            tm.Stop()
            f.Close()
        End Try
    End Sub

    ' Un nombre tapé dans la boîte de transposition puis Entrée (au clavier de Xvfb) : accord,
    ' gamme, tonalité et racine bougent de ce nombre, ramené entre -11 et +11 ; la grille les
    ' montre en français.
    <Fact>
    Public Sub TransposerDuNombreTapéAvecSaRacine()
        Dim f = Programme.Démarrer()
        ' Clic dans la case du nombre, puis les touches, une fois par ouverture de la boîte.
        Dim Taper = Function(Touches As String) Répondre(Of HyperArp.Transposition)(Sub(d)
                                                                                      ' The click point is 10 pixels into the Valeur box,
                                                                                      ' at half its height; ctrl+a selects the current
                                                                                      ' text so the typed keys replace it, and Return
                                                                                      ' confirms.
                                                                                      Dim p = d.Valeur.PointToScreen(New Point(10, d.Valeur.Height \ 2))
                                                                                      If Touches <> "" Then Process.Start("xdotool", String.Format("mousemove {0} {1} click 1 key ctrl+a {2} Return", p.X, p.Y, Touches))
                                                                                      ' Clearing Touches makes later ticks do nothing
                                                                                      ' while the same box is still open, so the keys are
                                                                                      ' sent once per timer.
                                                                                      Touches = ""
                                                                                  End Sub)
        ' With "minus 3", C goes down three semitones to A and root c3 to a2; the grid shows the
        ' French names.
        Dim tm = Taper("minus 3")
        Try
            Sélectionner(f.Grid2, 1, 1)
            f.Transpo.PerformClick()
            tm.Stop()
            Assert.Equal("A", Ev(1).Accord)
            Assert.Equal("A Maj", Ev(1).Gamme)
            Assert.Equal("A Maj", Ev(1).Tonalité)
            Assert.Equal("a2", Ev(1).Racine)
            Assert.Equal("La", f.Grid2.Cell(2, 1).Text)
            Assert.Equal("La Maj", f.Grid2.Cell(11, 1).Text)
            Assert.Equal("a2", f.Grid2.Cell(12, 1).Text)

            ' 20 is out of range and is limited to +11: A up 11 semitones gives Ab, and a2 gives
            ' g#3.
            tm = Taper("2 0")
            f.Transpo.PerformClick()
            Assert.Equal("Ab", Ev(1).Accord)
            Assert.Equal("g#3", Ev(1).Racine)

            f.AnnulerToolStripMenuItem.PerformClick()
            Assert.Equal("A", Ev(1).Accord)
            Assert.Equal("a2", Ev(1).Racine)
        Finally
            tm.Stop()
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub LaGammeChoisieParmiCellesQuiContiennentLesAccordsVaEnLigne11()
        Dim f = Programme.Démarrer()
        Dim Proposées As New List(Of String)
        ' The handler records every offered scale, then picks A MinH and confirms; with E 7 (which
        ' contains G#) and A m selected, C Maj must not be offered.
        Dim tm = Répondre(Of HyperArp.ChoixGamme)(Sub(d)
                                                      Proposées.AddRange(d.ComboBox1.Items.Cast(Of String)())
                                                      d.ComboBox1.SelectedItem = "A MinH"
                                                      d.BoutOK.PerformClick()
                                                  End Sub)
        Try
            Déposer(f, "E 7", 2, 4)
            Déposer(f, "A m", 3, 5)
            Sélectionner(f.Grid2, 2, 3)
            f.Button25.PerformClick()
            Assert.Contains("A MinH", Proposées)
            Assert.DoesNotContain("C Maj", Proposées)
            Assert.Equal("A MinH", Ev(3).Gamme)
            ' The chosen scale is written in English in the table and shown in French on row 11 of
            ' the first selected column.
            Assert.Equal("La MinH", f.Grid2.Cell(11, 2).Text)
        Finally
            tm.Stop()
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub GammesQuiContiennentLesNotesDesAccords()
        Dim r As New HyperArp.RechercheG_v2()
        ' Names are joined with "-", both for the notes given and for the scales returned; when no
        ' scale of the list fits the notes, an empty string is returned.
        Dim Gammes = Split(r.ApparteanceG("C-F-G", "Maj MinH PentaMin"), "-")
        Assert.Equal({"C Maj"}, Gammes)
        Assert.Equal("", r.ApparteanceG("C-C#", "Maj"))
    End Sub

    <Fact>
    Public Sub MarqueurEtRépétitionTapésDansLaGrille()
        Dim f = Programme.Démarrer()
        Try
            Cliquer(f.Grid2, 1, 2, MouseButtons.Left)
            Assert.True(f.TMarqueur.Visible)
            f.TMarqueur.Text = "Intro"
            ' Enter, character 13, sent to the KeyPress handler commits the marker and hides the
            ' box; the marker at "2.1.1" also reaches Drums.PListMarq.
            Programme.Appeler(f, "TMarqueur_KeyPress", f.TMarqueur, New KeyPressEventArgs(ChrW(13)))
            Assert.False(f.TMarqueur.Visible)
            Assert.Equal("Intro", f.Grid2.Cell(1, 2).Text)
            Assert.Equal("2.1.1,Intro", Programme.Appeler(f, "Det_ListMarq"))
            Assert.Equal("2.1.1,Intro", f.Drums.PListMarq)

            ' Répétition tapée en ligne 3 : au-delà de 16, 16 est écrit.
            Cliquer(f.Grid2, 3, 1, MouseButtons.Left)
            Assert.True(f.TMarqueur2.Visible)
            f.TMarqueur2.Text = "20"
            Programme.Appeler(f, "TMarqueur2_KeyPress", f.TMarqueur2, New KeyPressEventArgs(ChrW(13)))
            ' A repeat count above 16 is stored as 16, in the cell and in Répet alike.
            Assert.Equal("16", f.Grid2.Cell(3, 1).Text)
            Assert.Equal("16", Ev(1).Répet)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ClicDroitMontreLesAccordsDeLaColonne()
        Dim f = Programme.Démarrer()
        Try
            Cliquer(f.Grid2, 2, 1, MouseButtons.Right)
            Assert.True(f.ContextMenuStrip3.Visible)
            Assert.True(f.ContextMenu3Accord.Visible)
            ' The right click opens the chord menu and records column 1 as the clicked column; the
            ' menu is closed before the form.
            Assert.Equal(1, Programme.Champ(f, "SauveMouseColGrid2"))
            f.ContextMenuStrip3.Close()
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub LoupeChangeLaLargeurDesColonnes()
        Dim f = Programme.Démarrer()
        Try
            Dim Avant = f.Grid2.Column(5).Width
            ' Button1 widens the columns and Button2 narrows them again; column 5 is measured
            ' before and after each.
            f.Button1.PerformClick()
            Dim Après = f.Grid2.Column(5).Width
            Assert.True(Après > Avant)
            f.Button2.PerformClick()
            Assert.True(f.Grid2.Column(5).Width < Après)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub FinAvantDébutMetLesDeuxEnRougeEtBloquePlay()
        Dim f = Programme.Démarrer()
        Try
            f.Terme.Value = 2
            ' An end (2) before the start (4) turns both boxes red and PlayMidi does not start
            ' playback; raising the end to 6 turns them back to white.
            f.Début.Value = 4
            Assert.Equal(Color.Red, f.Terme.BackColor)
            Assert.Equal(Color.Red, f.Début.BackColor)
            f.PlayMidi.PerformClick()
            Assert.False(CBool(Programme.Champ(f, "JeuxActif")))
            f.Terme.Value = 6
            Assert.Equal(Color.White, f.Début.BackColor)
        Finally
            f.Close()
        End Try
    End Sub

    ' Touche + du pavé numérique sur la ligne 12, dès le démarrage : la racine de l'accord monte
    ' d'un demi-ton.
    <Fact>
    Public Sub PlusMonteLaRacineDUnDemiTon()
        Dim f = Programme.Démarrer()
        Try
            f.Grid2.Cell(12, 1).SetFocus()
            ' Keys.Add goes straight to the KeyDown handler with row 12 of column 1 focused: the
            ' starting root c3 becomes c#3 in the cell and in the table.
            Programme.Appeler(f, "Grid2_KeyDown", f.Grid2, New KeyEventArgs(Keys.Add))
            Assert.Equal("c#3", f.Grid2.Cell(12, 1).Text)
            Assert.Equal("c#3", HyperArp.Harmonie.TableEventH(1, 1, 1).Racine)
        Finally
            f.Close()
        End Try
    End Sub

End Class
