' Handles Form1 events for the piano-roll tab area and its tools, and exports the chord and scale
' layers to a semicolon-separated text file of MIDI note lines. The export reads TableEventH and
' the repeat row of Grid2. Maj_VueNotes reads TableEventH together with TableNotesAccordsZ to
' rebuild the Grid7 note view. A TabControl4 page change passes state in a fixed order: Deselected
' stores the leaving page's piano roll in PIANOROLLNPréced, then Selected sets OngletCours_Edition
' and copies the cut/copy/paste buffer. The Enter handlers of Début and Terme then read
' OngletCours_Edition to choose which roll gets its start measure.
Imports System.IO
Imports Commun
Imports FlexCell
Imports Midi

Partial Public Class Form1
    Inherits Form

    ''' <summary>
    ''' Writes a text file in three parts. First come three header lines (NomFichier, Tempo,
    ''' Métrique). Then, for each of two tracks (0 chords, 1 scales), a NomPiste line, a label line
    ''' for every used chord column, and one "Note;track;16;pitch;start;duration;0" line per note
    ''' per octave. Returns the file path on success and an empty string when any step throws.
    ''' </summary>
    Function CréationFichierTexteCalquesMIDI(NomFichierCalques As String) As String

        'Création d'un fichier Midi des calques actifs des formulaires PianoRoll

        Dim FichierIni As String
        Dim Octave As Integer
        Dim Texte, TexteNotes, Pos As String
        Dim TabNotes() As String 'Tableau des notes de chaque accord tabevents
        Dim J, K, L, M, NbPist As Integer
        Dim PositionGridAccords As String
        Dim Gamme As String = ""

        Dim NDerAcc As Integer
        Dim DuréeGlobal As Integer = 0
        Dim DuréeAccord As Integer = 0
        Dim PositionDernAcc As String


        Dim OctavesNote As NoteOctaves = New NoteOctaves
        Dim MonFichierText As StreamWriter = Nothing

        ' Preset so that the Exit Function in the Catch block hands the caller an empty string
        ' instead of a path.
        CréationFichierTexteCalquesMIDI = ""


        Try


            ' Two passes over the same chord columns: pass 0 writes chord notes, pass 1 writes
            ' scale notes.
            NbPist = 2

            ' The file name is fixed inside the temporary folder, so each export replaces the
            ' previous one.
            FichierIni = Création_CTemp()
            FichierIni = FichierIni + "\CalquesMIDI.txt"

            'Destruction du FichierIni de chargement Du Programme
            If My.Computer.FileSystem.FileExists(FichierIni) Then
                ' The writer below opens in append mode, so the old file must be removed first or
                ' the new lines would follow the previous export.
                My.Computer.FileSystem.DeleteFile(FichierIni)
            End If


            MonFichierText = My.Computer.FileSystem.OpenTextFileWriter(FichierIni, True)


            'ECRITURE DES PROPRIETES GENERALES DANS L'ENTETE DU FICHIER
            MonFichierText.WriteLine("NomFichier;" + Trim(NomFichierCalques))
            ' Str puts a leading space before non-negative numbers; Trim strips it so the value
            ' sits right after the semicolon.
            MonFichierText.WriteLine("Tempo;" + Trim(Str(Tempo.Value)))
            MonFichierText.WriteLine("Métrique;" + Trim(Métrique.Text))

            K = -1


            PositionGridAccords = "0"
            'Forçage de la pulsation des accords avec la Métrique
            NDerAcc = Det_NumDerAccord()
            ' Repeat count of the last chord column, used as the duration of the last note cycle.
            ' Convert.ToUInt16 throws on empty, negative or non-numeric text, which sends the
            ' whole export to the Catch block.
            DuréeAccord = Convert.ToUInt16(Grid2.Cell(LigneRépetGrid2, NDerAcc).Text)
            '*************************************
            For L = 0 To NbPist - 1  'Boucle par PIANOROLL

                Select Case L


                    Case 0 'Piste Accords

                        If Langue = "fr" Then
                            MonFichierText.WriteLine("NomPiste;" + Trim(Str(L)) + ";" + "Calque_Accords(Muter la piste)")
                        Else
                            MonFichierText.WriteLine("NomPiste;" + Trim(Str(L)) + ";" + "Chords_Layer(Mute track)")
                        End If

                    Case 1


                        If Langue = "fr" Then
                            MonFichierText.WriteLine("NomPiste;" + Trim(Str(L)) + ";" + "Calque_Gammes(Muter la piste)")
                        Else
                            MonFichierText.WriteLine("NomPiste;" + Trim(Str(L)) + ";" + "Scales_Layer(Mute track)")
                        End If
                End Select


                ' Walks every chord column of TableEventH. Only slot (J,1,1) is read, and a column
                ' whose Ligne is -1 holds no chord and writes nothing.
                For J = 0 To UBound(TableEventH, 1) 'Boucle par Accord

                    If TableEventH(J, 1, 1).Ligne = -1 Then
                        Continue For
                    End If

                    ' Built in "column.1.1" form both for DébutEVT3, which reads only the part
                    ' before the first dot, and for the text comparison with Det_DerNoteCycle2
                    ' below.
                    PositionGridAccords = Trim(Str(J)) + ".1.1"


                    Maj_TabNotes_Minus("#")

                    Select Case L

                        Case 0 'Accords

                            MonFichierText.WriteLine("Accord : " + TableEventH(J, 1, 1).Accord)

                            TexteNotes = Det_NotesAccord(TableEventH(J, 1, 1).Accord)
                            TabNotes = Split(TexteNotes, "-")

                        Case 1 'Gamme

                            Gamme = TableEventH(J, 1, 1).Gamme

                            MonFichierText.WriteLine("Gamme : " + TableEventH(J, 1, 1).Gamme)

                            TexteNotes = Det_NotesGammes(TableEventH(J, 1, 1).Gamme)
                            TabNotes = Split(TexteNotes, " ")


                    End Select

                    'Mini traitement des Notes de chaque accord
                    For K = 0 To UBound(TabNotes, 1)

                        ' Each note name maps to a NoteOctaves whose Toctave array lists one pitch
                        ' per octave; every entry becomes its own Note line.
                        OctavesNote = DicoNotes(TabNotes(K))

                        For M = 0 To UBound(OctavesNote.Toctave, 1)

                            Octave = OctavesNote.Toctave(M)

                            ' Pitches of 128 or more fall outside the MIDI note range 0–127 and
                            ' are skipped.
                            If Octave >= 128 Then Continue For
                            'Traitement des notes (Aller chercher les données de l'octave spécifique à chaque accord sur la piste spécifique)

                            'Position séquenceur dans le fichier midi
                            Texte = "Note" + ";" + Trim(Str(L)) + ";" + Trim(Str(16)) + ";" 'CanalMidi

                            'Note Midi
                            Texte = Texte + Trim(Str(Octave)) + ";"

                            'Début de Note
                            Pos = DébutEVT3(PositionGridAccords) + ";"

                            'Durée d'enregistrement dans le fichier Texte
                            PositionDernAcc = Det_DerNoteCycle2()


                            ' The test compares text, so it matches only when Det_DerNoteCycle2
                            ' returns the same "column.1.1" form. On a match the duration uses the
                            ' last chord's repeat count read before the loop; otherwise it uses
                            ' this column's own repeat count. Either count is multiplied by 16, so
                            ' a repeat of 2 gives 32.
                            If PositionGridAccords <> PositionDernAcc Then

                                DuréeGlobal = Convert.ToUInt16(Grid2.Cell(LigneRépetGrid2, J).Text) * 16
                                TexteNotes = Convert.ToString(DuréeGlobal) + ";"
                            Else
                                DuréeGlobal = DuréeAccord * 16
                                TexteNotes = Convert.ToString(DuréeGlobal) + ";"
                            End If

                            'Vélocity
                            TexteNotes = Texte + Trim(Pos) + Trim(TexteNotes) + "0"

                            MonFichierText.WriteLine(TexteNotes)


                        Next M


                    Next K

                    ' Cleared so the reused variable carries nothing into the next column.
                    TexteNotes = ""

                Next J


            Next L 'Fin on passe à la piste suivante

            'Fin de la génération du fichier By Midi


            'Fin des opérations
            MonFichierText.Close()

            ' The path is returned only after the writer has been closed without error.
            CréationFichierTexteCalquesMIDI = FichierIni

        Catch ex As Exception
            ' On any failure the writer is closed, if it was opened, and the error text is shown
            ' in the modal message box. The function then returns the empty string set at the
            ' start.
            Avertis = "Erreur interne : procédure " + "'" + "CréationFichierTexteCalquesMIDI" + "'" + " : " + ex.Message
            If MonFichierText IsNot Nothing Then MonFichierText.Close()
            MessageHV.PContenuMess = Avertis
            MessageHV.PTypBouton = "OK"
            Cacher_FormTransparents()
            MessageHV.ShowDialog()
            Exit Function

        End Try


    End Function


    ''' <summary>
    ''' Reads the whole number before the first dot and returns (N − 1) × 16 as text. "5.1.1" gives
    ''' "64" and "1.1.1" gives "0". Val turns a non-numeric or zero part into 0, which yields "-16".
    ''' </summary>
    Function DébutEVT3(Position As String) As String

        'retourne le début en position, type Double à partir d'une position de type string.
        Dim PosArray As String()
        Dim N As Integer

        PosArray = Split(Position, ".")

        N = Val(PosArray(0))

        'Retour du résultat
        DébutEVT3 = Trim(Str((N - 1) * 16))


    End Function

    ''' <summary>
    ''' Windows Forms raises Deselected before Selected, so the roll index of the page being left is
    ''' in place when TabControl4_Selected reads it.
    ''' </summary>
    Private Sub TabControl4_Deselected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles TabControl4.Deselected
        PIANOROLLNPréced = Det_PianoRollOnglet(e.TabPageIndex)
    End Sub

    ''' <summary>
    ''' Runs after every page change. It records the new page as the editing page, hands the
    ''' previous roll's cut/copy/paste buffer to the new roll, and shows Button19 only on page 0.
    ''' </summary>
    Private Sub TabControl4_Selected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles TabControl4.Selected

        'Sélection d'un onglet PianoRoll
        Dim PRollSource As Integer
        'Fires when a tab is selected after having been deselected
        OngletCours_Edition = e.TabPageIndex

        'Copie de la notelist de l'onglet précédent vers l'onglet actuel

        Dim PRollCible As Integer
        ' Only piano rolls 0 to 4 (tab pages 1 to 3, 5 and 6) take part. Leaving or entering any
        ' other page copies nothing.
        Dim nb_pistes As Integer = 5

        PRollSource = PIANOROLLNPréced
        ' Det_PianoRollOnglet gives a negative or out-of-range index for pages that carry no piano
        ' roll, which the test below filters out.
        PRollCible = Det_PianoRollOnglet(e.TabPageIndex)

        If PRollSource >= 0 And PRollSource < nb_pistes And PRollCible >= 0 And PRollCible < nb_pistes Then

            ' The target list is cleared first, so it ends up holding exactly the previous tab's
            ' cut / copy / paste buffer (each roll keeps its own notes in ListNotes).
            listPIANOROLL(PRollCible).ListCCC.Clear()

            For Each o As PianoRoll.NotesCCC In listPIANOROLL(PRollSource).ListCCC
                ' The NotesCCC objects are added as they are, so both rolls' lists refer to the
                ' same items.
                listPIANOROLL(PRollCible).ListCCC.Add(o)
            Next
        End If

        If OngletCours_Edition = 0 Then
            Button19.Visible = True
        Else
            Button19.Visible = False
        End If

    End Sub

    Private Sub BPianoRoll1_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Docks piano roll 0; the handler below does the same for roll 1.
        PianoRoll_Docking(0)


    End Sub

    Private Sub BPianoRoll2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        PianoRoll_Docking(1)
    End Sub

    'GEstion de la sélection de la page Piano roll
    Private Sub Terme_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Terme.KeyDown

        Dim Val_Touche As String

        ' The key is compared by its enum name, so "Return" matches the Enter key.
        Val_Touche = e.KeyCode.ToString

        Select Case Val_Touche
            'Return = KeyCode 13, objet KeCode du paramètre de l'évènement
            Case "Return"


                ' Tab pages 1-3 and 5-6 drive piano rolls 0 to 4. The other pages have no piano
                ' roll to update.
                If Det_PianoRollOnglet(OngletCours_Edition) >= 0 Then

                    ' Enter in Terme writes its value into the PStartMeasure of the roll behind
                    ' the current editing page. Début_KeyDown writes the same property from
                    ' Début's value.
                    listPIANOROLL(Det_PianoRollOnglet(OngletCours_Edition)).PStartMeasure = Convert.ToInt32(Terme.Value)

                End If

            Case Else


        End Select

    End Sub

    Private Sub BPianoRoll1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        ' Leaves SuppressKeyPress off so the key press still reaches the control.
        e.SuppressKeyPress = False

    End Sub

    Private Sub BPianoRoll2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        e.SuppressKeyPress = False

    End Sub

    Private Sub Début_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Début.KeyDown
        'Saisie des modif

        Dim Val_Touche As String

        Val_Touche = e.KeyCode.ToString

        Select Case Val_Touche


            'Return = KeyCode 13, objet KeCode du paramètre de l'évènement
            Case "Return"

                If Det_PianoRollOnglet(OngletCours_Edition) >= 0 Then

                    listPIANOROLL(Det_PianoRollOnglet(OngletCours_Edition)).PStartMeasure = Convert.ToInt32(Début.Value)
                End If

            Case Else


        End Select

    End Sub

    ''' <summary>
    ''' Configures the drum grid with the language, 60 measures, metre, a repeat limit of 16 and the
    ''' chord and marker lists, then builds its form. The built form is turned into a borderless
    ''' child control that fills TabControl4 page 6.
    ''' </summary>
    Private Sub Button30_Click_1(sender As Object, e As EventArgs)

        ' Kept hidden while it is being set up and docked, then shown at the end.
        Drums.F2.Visible = False
        Drums.F2.Tag = 6

        Drums.PLangue = LangueIHM ' Langue de la DrumGrid
        Drums.PNbMesures = 60
        Drums.PMétrique = Métrique.Text 'Vitesse d'affichage d'un temps
        Drums.PnbRépétitionMax = 16
        Drums.PListAcc = Det_ListAcc() 'Contient la liste des accords dans l'ordre de déroulement
        ' de la grille des accords


        Drums.PListMarq = Det_ListMarq() ' contient les marqueurs de la grille des accords

        Drums.PLangue = LangueIHM 'Langue de travail FTR-ENG

        Drums.Construction_F2()

        Drums.F2.FormBorderStyle = FormBorderStyle.None
        ' A form must stop being top-level before it can be added to another control's Controls
        ' collection; Windows Forms throws otherwise.
        Drums.F2.TopLevel = False
        Drums.F2.TopMost = False
        Drums.F2.Dock = DockStyle.Fill

        TabControl4.TabPages(6).Controls.Add(Drums.F2)
        Drums.F2.Visible = True

    End Sub

    Private Sub Button30_Click_2(sender As Object, e As EventArgs)

        Dim R As String

        R = Drums(False, 2, 1, 1, 1)

    End Sub

    Private Sub Form1_CursorChanged(sender As Object, e As EventArgs) Handles Me.CursorChanged

    End Sub

    Private Sub PianoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PianoToolStripMenuItem.Click


        Clavier.Show()

    End Sub

    Private Sub Panel8_Paint(sender As Object, e As PaintEventArgs) Handles Panel8.Paint

    End Sub

    Private Sub QuickBluesToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles QuickBluesToolStripMenuItem1.Click

        ' Hides the transparent overlay forms before the modal dialog opens, then copies the
        ' dialog's ComboBox1 choice into this form's ComboBox1.
        Cacher_FormTransparents()
        QuickBlues.ShowDialog()
        ComboBox1.SelectedIndex = QuickBlues.ComboBox1.SelectedIndex

    End Sub

    Private Sub Button7_Click_1(sender As Object, e As EventArgs)

        ' These shared values are set before the Transition dialog opens, so the dialog can read
        ' them.
        MyPoint1 = 50
        MyPoint2 = 0

        MyInterval = 10
        Transition.ShowDialog()

    End Sub

    Private Sub TransportBarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TransportBarToolStripMenuItem.Click

        ' Toggles the transport bar: when hidden it is shown topmost and centred, otherwise it is
        ' hidden. MenuTransportBar_Click does exactly the same.
        If Not Transport.Visible Then
            Transport.TopLevel = True
            Transport.TopMost = True
            Transport.StartPosition = FormStartPosition.CenterScreen
            Transport.Show()
        Else

            Transport.Visible = False
        End If
    End Sub

    Private Sub TabControl2_Selected(sender As Object, e As TabControlEventArgs) Handles TabControl2.Selected

        ' Keeps the selected TabControl2 page index in a shared field for use elsewhere in the
        ' form.
        OngletCours_HyperARP = e.TabPageIndex

        Exit Sub

    End Sub

    ''' <summary>
    ''' When the last typed character is ";", "&amp;" or a space, the text is cut back to what
    ''' precedes the first such character, then trimmed. For example "Intro;" becomes "Intro" and
    ''' "Verse 2 " becomes "Verse". The caret is then placed at the end so typing resumes there.
    ''' </summary>
    Private Sub TMarqueur_KeyUp(sender As Object, e As KeyEventArgs) Handles TMarqueur.KeyUp

        Dim TabText() As String

        If Strings.Right(TMarqueur.Text, 1) = ";" Then
            TabText = TMarqueur.Text.Split(";")
            TMarqueur.Text = Trim(TabText(0))
        End If

        If Strings.Right(TMarqueur.Text, 1) = "&" Then
            TabText = TMarqueur.Text.Split("&")
            TMarqueur.Text = Trim(TabText(0))
        End If

        If Strings.Right(TMarqueur.Text, 1) = " " Then
            TabText = TMarqueur.Text.Split(" ")
            TMarqueur.Text = Trim(TabText(0))
        End If

        TMarqueur.SelectionStart = Len(TMarqueur.Text)

    End Sub

    Private Sub TMarqueur_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TMarqueur.KeyPress

        Dim varKey As Char

        'Gestion de la sélection de la TextBox TMarqueur
        varKey = e.KeyChar


        ' The typed character is compared as text, so vbCr matches the Enter key.
        Select Case CStr(varKey)

            Case vbCr

                'Saisie Terminée
                EcritureMarqueur()

                Maj_VueNotes()

                Me.Focus()

                Exit Sub

            Case Else

        End Select

    End Sub

    Private Sub MuteOptimisationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MuteOptimisationToolStripMenuItem.Click

        AutomationSup.ShowDialog()

    End Sub

    Private Sub Form1_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        'KeyCode enums

        If e.KeyCode = Keys.F5 Then
            If Not Horloge1.IsRunning Then
                PlayHyperArp()
            Else
                ReCalcul()
            End If

        End If

        If e.KeyCode = Keys.F4 Then

            StopPlay()

        End If

    End Sub

    Private Sub Form1_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' The system clipboard is emptied every time this form is activated, so text copied in
        ' another application is gone on return.
        Clipboard.Clear()
    End Sub

    ''' <summary>
    ''' Selects, refreshes and shows each TabControl5 page in turn, with the control hidden so the
    ''' cycling stays off screen, then returns to page 0. Windows Forms creates a tab page's child
    ''' controls the first time the page is shown, so this pass gets every page built.
    ''' </summary>
    Sub RafraichissementOnglets()

        Dim Col As Integer

        TabControl5.Visible = False

        For Col = 0 To TabControl5.TabPages.Count - 1

            TabControl5.SelectedTab = TabControl5.TabPages(Col)
            TabControl5.TabPages(Col).Refresh()
            TabControl5.TabPages(Col).Show()
            TabControl5.Refresh()

        Next Col

        TabControl5.SelectedTab = TabControl5.TabPages(0)
        TabControl5.TabPages(0).Show()
        TabControl5.Visible = True

    End Sub

    Private Sub CheckBox1_KeyPress(sender As Object, e As KeyPressEventArgs)

    End Sub

    ''' <summary>
    ''' Owner-draws TabControl2's headers: the background fills the full tab, and the caption goes
    ''' into a rectangle shrunk by 2 pixels top and bottom. Pages 4, 5 and 6 sit on dark fills and
    ''' use the highlight text brush. Indexes above 6 receive no drawing.
    ''' </summary>
    Private Sub TabControl2_DrawItem(sender As Object, e As DrawItemEventArgs) Handles TabControl2.DrawItem

        Dim TabBounds As Rectangle = e.Bounds
        TabBounds.Inflate(0, -2)

        Select Case e.Index

            Case 0, 1

                e.Graphics.FillRectangle(New SolidBrush(Color.LightSteelBlue), e.Bounds)
                e.Graphics.DrawString(TabControl2.TabPages(e.Index).Text,
                                TextFont, SystemBrushes.MenuText, TabBounds)


            Case 2, 3

                e.Graphics.FillRectangle(New SolidBrush(Color.PaleGoldenrod), e.Bounds)
                e.Graphics.DrawString(TabControl2.TabPages(e.Index).Text,
                                TextFont, SystemBrushes.MenuText, TabBounds)

            Case 4


                e.Graphics.FillRectangle(New SolidBrush(Color.Maroon), e.Bounds)
                e.Graphics.DrawString(TabControl2.TabPages(e.Index).Text,
                                TextFont, SystemBrushes.HighlightText, TabBounds)

            Case 5, 6


                e.Graphics.FillRectangle(New SolidBrush(Color.DarkOliveGreen), e.Bounds)
                e.Graphics.DrawString(TabControl2.TabPages(e.Index).Text,
                                TextFont, SystemBrushes.HighlightText, TabBounds)


        End Select


    End Sub

    Private Sub TabControl5_DrawItem(sender As Object, e As DrawItemEventArgs) Handles TabControl5.DrawItem

        Dim TabBounds As Rectangle = e.Bounds
        TabBounds.Inflate(0, -2)

        ' The colour comes from Module1.TabCoulMagneto by page index, so that array needs an entry
        ' for every TabControl5 page.
        e.Graphics.FillRectangle(New SolidBrush(Module1.TabCoulMagneto(e.Index)), e.Bounds)
        e.Graphics.DrawString(TabControl5.TabPages(e.Index).Text,
                                TextFont, SystemBrushes.MenuText, TabBounds)

    End Sub

    ''' <summary>
    ''' Colours TabControl4's headers by index: page 0 gold, pages 1–3, 5 and 6 beige, page 4 light
    ''' coral, pages 7 and 8 khaki, and any other page dark sea green.
    ''' </summary>
    Private Sub TabControl4_DrawItem(sender As Object, e As DrawItemEventArgs) Handles TabControl4.DrawItem

        Dim TabBounds As Rectangle = e.Bounds
        TabBounds.Inflate(0, -2)

        Select Case e.Index

            Case 0 'Drone
                e.Graphics.FillRectangle(New SolidBrush(Color.Gold), e.Bounds)
                e.Graphics.DrawString(TabControl4.TabPages(e.Index).Text,
                                TextFont, SystemBrushes.MenuText, TabBounds)

            Case 1, 2, 3, 5, 6

                e.Graphics.FillRectangle(New SolidBrush(Color.Beige), e.Bounds)
                e.Graphics.DrawString(TabControl4.TabPages(e.Index).Text,
                                TextFont, SystemBrushes.MenuText, TabBounds)

            Case 4 'Piano Roll

                e.Graphics.FillRectangle(New SolidBrush(Color.LightCoral), e.Bounds)
                e.Graphics.DrawString(TabControl4.TabPages(e.Index).Text,
                                TextFont, SystemBrushes.MenuText, TabBounds)

            Case 7, 8

                e.Graphics.FillRectangle(New SolidBrush(Color.Khaki), e.Bounds)
                e.Graphics.DrawString(TabControl4.TabPages(e.Index).Text,
                                TextFont, SystemBrushes.MenuText, TabBounds)

            Case Else

                e.Graphics.FillRectangle(New SolidBrush(Color.DarkSeaGreen), e.Bounds)
                e.Graphics.DrawString(TabControl4.TabPages(e.Index).Text,
                                TextFont, SystemBrushes.MenuText, TabBounds)


        End Select

    End Sub

    ''' <summary>
    ''' Transposes the selected Grid2 columns by the amount chosen in the dialog. Nothing happens on
    ''' Cancel or on a zero shift.
    ''' </summary>
    Private Sub Transpo_Click(sender As Object, e As EventArgs) Handles Transpo.Click

        Dim TransOK As Boolean

        Transposition.ShowDialog()

        If Transposition.Bout_Val = "OK" And Transposition.Transp_Val <> 0 Then

            TransOK = True
            'Vérif
            For S As Integer = 0 To 4

                If PIANOROLLChargé(S) Then
                    TransOK = listPIANOROLL(S).Pré_VérifTransp(Grid2.Selection.FirstCol, Grid2.Selection.LastCol, Transposition.Transp_Val)
                    If Not TransOK Then
                        Exit For
                    End If
                End If
            Next S

            'Transposition

            If TransOK Then
                ' The undo snapshot is taken before Transposer3 changes the grid, so it holds the
                ' state from before the shift.
                SAUV_Annuler(Grid2.Selection.FirstCol, Grid2.Selection.LastCol)
                Transposer3(Transposition.Transp_Val, Grid2.Selection.FirstCol, Grid2.Selection.LastCol)

                ' The piano rolls follow the grid only when the dialog asks for it.
                If Transposition.TraiterPianoR Then

                    For S As Integer = 0 To 4

                        If PIANOROLLChargé(S) Then

                            listPIANOROLL(S).ActionTransposer(Grid2.Selection.FirstCol, Grid2.Selection.LastCol, Transposition.Transp_Val)

                        End If

                    Next S
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' When the grid selection ends on row 12, the chosen root is written into the root row and
    ''' into TableEventH for every selected column whose row 2 is not empty. The automatic voicing
    ''' is then recalculated in every case.
    ''' </summary>
    Private Sub TRacine_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TRacine.SelectedIndexChanged

        Dim SRacine As String
        Dim Col As Integer

        SRacine = Trim(TRacine.Text)

        ' The marker entry boxes are hidden whenever the root list is used, as in
        ' TRacine_MouseDown.
        TMarqueur.Visible = False
        TMarqueur2.Visible = False

        'Ajustement du texte Racine dans la feuille

        If Grid2.Selection.LastRow = 12 Then

            For Col = Grid2.Selection.FirstCol To Grid2.Selection.LastCol

                If Trim(Grid2.Cell(2, Col).Text) <> "" Then
                    Grid2.Cell(LigneRacineGrid2, Col).Text = SRacine
                    TableEventH(Col, 1, 1).Racine = SRacine
                End If

            Next Col


        End If


        Calcul_AutoVoicingZ()

        ' *************************************

    End Sub

    Private Sub TRacine_MouseDown(sender As Object, e As MouseEventArgs) Handles TRacine.MouseDown

        TMarqueur.Visible = False
        TMarqueur2.Visible = False

    End Sub

    Private Sub MenuTransportBar_Click(sender As Object, e As EventArgs) Handles MenuTransportBar.Click

        If Not Transport.Visible Then
            Transport.TopLevel = True
            Transport.TopMost = True
            Transport.StartPosition = FormStartPosition.CenterScreen
            Transport.Show()
        Else

            Transport.Visible = False
        End If
    End Sub

    Private Sub MenuKeyBoard_Click(sender As Object, e As EventArgs) Handles MenuKeyBoard.Click

        ' Shows the on-screen keyboard above other windows with its CheckBox1 ticked.
        Clavier.TopMost = True
        Clavier.CheckBox1.Checked = True
        Clavier.Show() 'Click du Form Clavier plutôt

    End Sub

    Private Sub MenuQuickBlues_Click(sender As Object, e As EventArgs) Handles MenuQuickBlues.Click

        QBlues2.ShowDialog()

    End Sub

    Private Sub ToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem3.Click
        ' Opens the quick guide page in the default browser, in French or English according to
        ' LangueIHM.
        If LangueIHM = "fr" Then
            Process.Start("https://www.music-app.example/guide-rapide")
        Else
            Process.Start("https://www.music-app.example/guide-rapide?lang=en")
        End If

    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click

        ' Opens the application's web site in the default browser; Button9 opens its English
        ' version.
        Process.Start("https://www.music-app.example")

    End Sub

    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click

        Process.Start("https://www.music-app.example/?lang=en")

    End Sub

    'Cohérence entre l'affichage des valeurs numériques et la Grille Piano Roll.
    Private Sub Début_KeyUp(sender As Object, e As KeyEventArgs) Handles Début.KeyUp


        Cohérence_Délim()

    End Sub

    ''' <summary>
    ''' Paints both fields red with white text while Terme is below Début, and white with black text
    ''' otherwise. It is called only from the KeyUp handlers of both fields, so a value changed
    ''' without the keyboard is not re-checked.
    ''' </summary>
    Private Sub Cohérence_Délim()

        If Terme.Value >= Début.Value Then


            Terme.BackColor = Color.White
            Début.BackColor = Color.White
            Terme.ForeColor = Color.Black
            Début.ForeColor = Color.Black


        Else
            Terme.BackColor = Color.Red
            Début.BackColor = Color.Red
            Terme.ForeColor = Color.White
            Début.ForeColor = Color.White

        End If

    End Sub


    Private Sub Terme_KeyUp(sender As Object, e As KeyEventArgs) Handles Terme.KeyUp
        Cohérence_Délim()
    End Sub

    Private Sub Grid2_KeyUp(Sender As Object, e As KeyEventArgs) Handles Grid2.KeyUp
        ' OK_KeyDown is set back on key release. A chord that was sounded on key press is cut
        ' here, and its flag is reset so it is cut only once.
        OK_KeyDown = True

        If AccordAEtéJoué Then

            CouperJouerAccord2()

            AccordAEtéJoué = False
        End If

    End Sub

    Private Sub NbBoucles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles NbBoucles.SelectedIndexChanged

        ' Plus d'un passage demande la reprise de la plage (Répéter), qui lit ce nombre au jeu.
        Répéter.Checked = NbBoucles.SelectedIndex > 0

    End Sub

    Private Sub NbBoucles_KeyDown(sender As Object, e As KeyEventArgs) Handles NbBoucles.KeyDown

        ' Typed characters never reach the list, so NbBoucles can't be changed by typing.
        e.SuppressKeyPress = True

    End Sub

    ''' <summary>
    ''' Opens the selected MIDI output if it is not already open, then sends controller 54. Button10
    ''' and the two Send_CTRL..._Remote procedures do the same with controller 54 or 55.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click

        'Envoyer message automation CTLR54 
        ' CTLR 54 = MUTE OPTIM ON

        If Not SortieMidi(ChoixSortieMidi).IsOpen Then
            SortieMidi(ChoixSortieMidi).Open()
        End If

        SortieMidi(ChoixSortieMidi).SendControlChange(0, 54, 64) 'CTLR54

    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click

        'Envoyer message automation CTLR55 
        ' CTLR 55 = MUTE OPTIM OFF

        If Not SortieMidi(ChoixSortieMidi).IsOpen Then
            SortieMidi(ChoixSortieMidi).Open()
        End If

        SortieMidi(ChoixSortieMidi).SendControlChange(0, 55, 64) 'CTLR55

    End Sub

    Public Sub Send_CTRL54_Remote()

        'Cette procédure a pour rôle d'envoyer un Midi aux systèmes distants. 
        'Envoie un message Midi pour activer l'automation MuteOptimisation

        'Envoyer message automation CTLR54 
        ' CTLR 54 = MUTE OPTIM ON

        If Not SortieMidi(ChoixSortieMidi).IsOpen Then
            SortieMidi(ChoixSortieMidi).Open()
        End If

        SortieMidi(ChoixSortieMidi).SendControlChange(0, 54, 64) 'CTLR54

    End Sub

    Public Sub Send_CTRL55_Remote()

        'Cette procédure a pour rôle d'envoyer un Midi aux systèmes distants. 
        'Envoie un message Midi pour désactiver l'automation MuteOptimisation

        'Envoyer message automation CTLR55 
        ' CTLR 55 = MUTE OPTIM OFF

        If Not SortieMidi(ChoixSortieMidi).IsOpen Then

            SortieMidi(ChoixSortieMidi).Open()

        End If


        SortieMidi(ChoixSortieMidi).SendControlChange(0, 55, 64) 'CTLR55

    End Sub

    Private Sub Fournotes_CheckedChanged(sender As Object, e As EventArgs) Handles Fournotes.CheckedChanged
        ' Any change to this option recalculates the automatic voicing, as does the Bassemoins1
        ' option below.
        Calcul_AutoVoicingZ()
    End Sub

    Private Sub Bassemoins1_CheckedChanged(sender As Object, e As EventArgs) Handles Bassemoins1.CheckedChanged
        Calcul_AutoVoicingZ()
    End Sub

    ''' <summary>
    ''' Rebuilds Grid7 from scratch. Column 0 holds the labels and one column is added for each
    ''' non-empty TableNotesAccordsZ slot, scanned in order V 0–59, A 0–5, B 0–4. Each added column
    ''' gets a running number, the "V.A.B" position, its notes, and the root, chord, marker,
    ''' tonality, mode and scale from TableEventH. Redrawing stays off until the grid is complete,
    ''' so it is painted only once.
    ''' </summary>
    Private Sub Maj_VueNotes()
        'Rafraichissement de la Vue des Notes

        Dim V, A, B, D, Ind_Acc As Integer
        Dim TabTexte() As String
        Dim ECarPavé_Haut, ECarPavé_Bas, ECarGestDur As Integer


        Ind_Acc = 0
        ECarPavé_Haut = 1
        ECarPavé_Bas = 2
        ECarGestDur = 2

        Grid7.AutoRedraw = False
        ' Setting Cols back to 1 drops every chord column from the previous build.
        Grid7.Cols = 1



        ' En hauteur le temps du tempo
        Grid7.Rows = 20

        For A = 0 To Grid7.Rows - 1
            Grid7.Row(A).Height = 19
        Next

        'Déclaration des limites
        Grid7.Column(0).Alignment = CType(6, AlignmentEnum)
        Grid7.Column(0).Width = 50
        ' Rows 2 and 8 are only 2 pixels high and act as thin separators between the position row,
        ' the note block (rows 3–7) and the label block (rows 9–14).
        Grid7.Row(2).Height = ECarPavé_Bas
        Grid7.Row(8).Height = ECarPavé_Bas


        '****Libellés

        'Piano Pavé haut
        Grid7.Cell(1, 0).Text = "Position"

        ' The voices are labelled from the top down, V5 in row 3 to V1 in row 7, so the lowest
        ' voice sits at the bottom of the note block.
        Grid7.Cell(2 + ECarPavé_Haut, 0).Text = "V5"
        Grid7.Cell(3 + ECarPavé_Haut, 0).Text = "V4"
        Grid7.Cell(4 + ECarPavé_Haut, 0).Text = "V3"
        Grid7.Cell(5 + ECarPavé_Haut, 0).Text = "V2"
        Grid7.Cell(6 + ECarPavé_Haut, 0).Text = "V1"

        If LangueIHM = "fr" Then
            ' Racine, Accord, Marqueur, Tonalité, 
            Grid7.Cell(7 + ECarGestDur, 0).Text = "Racine"
            Grid7.Cell(8 + ECarGestDur, 0).Text = "Accord"
            Grid7.Cell(9 + ECarGestDur, 0).Text = "Marqueur"
            Grid7.Cell(10 + ECarGestDur, 0).Text = "Tonalité"

            Grid7.Cell(11 + ECarGestDur, 0).Text = "Mode"
            Grid7.Cell(12 + ECarGestDur, 0).Text = "Gamme"
        Else
            Grid7.Cell(7 + ECarGestDur, 0).Text = "Root"
            Grid7.Cell(8 + ECarGestDur, 0).Text = "Chord"
            Grid7.Cell(9 + ECarGestDur, 0).Text = "Marker"
            Grid7.Cell(10 + ECarGestDur, 0).Text = "Tonality"

            Grid7.Cell(11 + ECarGestDur, 0).Text = "Mode"
            Grid7.Cell(12 + ECarGestDur, 0).Text = "Scale"

        End If


        '***Boucle sur les accords
        'Déclaration des accords par boucle
        For V = 0 To 59

            For A = 0 To 5

                For B = 0 To 4

                    If Trim(TableNotesAccordsZ(V, A, B)) <> "" Then

                        Ind_Acc = Ind_Acc + 1


                        Grid7.Cols = Grid7.Cols + 1

                        Grid7.Column(Ind_Acc).Width = 50
                        Grid7.Column(Ind_Acc).Alignment = CType(10, AlignmentEnum)
                        Grid7.Cell(0, Ind_Acc).Text = Ind_Acc.ToString

                        'en plaçant le tableau des notes des accords
                        TabTexte = Trim(TableNotesAccordsZ(V, A, B)).Split

                        For D = 0 To TabTexte.Count - 1

                            ' The row is 7 − D, so the first note goes to the V1 row (7) and the
                            ' fifth to the V5 row (3).
                            Grid7.Cell(6 - D + ECarPavé_Haut, Ind_Acc).Text = TabTexte(D)

                        Next D

                        Grid7.Cell(1, Ind_Acc).Orientation = TextOrientationEnum.Horizontal
                        Grid7.Cell(1, Ind_Acc).Text = V.ToString + "." + A.ToString + "." + B.ToString

                        'Remplissage de la racine et de l'accord sous les notes
                        Grid7.Cell(7 + ECarGestDur, Ind_Acc).Text = TableEventH(V, A, B).Racine
                        Grid7.Cell(8 + ECarGestDur, Ind_Acc).Text = TableEventH(V, A, B).Accord
                        ' Marker text is shown in red so it stands out from the other labels.
                        Grid7.Cell(9 + ECarGestDur, Ind_Acc).ForeColor = Color.Red
                        Grid7.Cell(9 + ECarGestDur, Ind_Acc).Text = TableEventH(V, A, B).Marqueur
                        Grid7.Cell(10 + ECarGestDur, Ind_Acc).Text = TableEventH(V, A, B).Tonalité


                        Grid7.Cell(11 + ECarGestDur, Ind_Acc).Text = TableEventH(V, A, B).Mode
                        Grid7.Cell(12 + ECarGestDur, Ind_Acc).Text = TableEventH(V, A, B).Gamme


                    End If

                    'Fin de traitement d'un accord
                Next B

            Next A

        Next V


        '***Coloriage
        Grid7.Cols = Grid7.Cols + 10
        Grid7.Range(1, 1, 1, Grid7.Cols - 1).BackColor = Color.PaleGoldenrod
        Grid7.Range(2, 1, 2, Grid7.Cols - 1).BackColor = Color.DarkKhaki
        Grid7.Range(3, 1, 7, Grid7.Cols - 1).BackColor = Color.Maroon
        Grid7.Range(3, 1, 7, Grid7.Cols - 1).ForeColor = Color.Yellow
        Grid7.Range(8, 1, 8, Grid7.Cols - 1).BackColor = Color.DarkKhaki
        Grid7.Range(9, 1, 14, Grid7.Cols - 1).BackColor = Color.PaleGoldenrod
        '**************************************************

        Grid7.AutoRedraw = True
        Grid7.Refresh()


    End Sub

    Private Sub Grid2_Load_1(sender As Object, e As EventArgs) Handles Grid2.Load

    End Sub


End Class
