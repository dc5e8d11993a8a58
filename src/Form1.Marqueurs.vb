' Maps Roman-numeral chord degrees and slots in a 42-slot chord block (six rows of seven) to row,
' column and degree numbers. It also keeps the chord grid Grid2 and the table TableEventH in step
' when markers, repeat counts, deletions or compaction change a column. A Grid2 column and the
' first index of TableEventH refer to the same measure, so a routine that moves or clears chords
' must update both. After an edit, the chord, scale, marker and key lists are rebuilt with the
' Det_List* functions and pushed to each loaded piano roll (listPIANOROLL 0..4, checked with
' PIANOROLLChargé), then to Automation1 and Drums, each followed by its refresh call. Other
' handlers show the current chord and measure during playback, keep the two key combo boxes
' aligned, copy variation settings and start MIDI export.
Imports System.IO
Imports System.IO.Ports
Imports System.Math
Imports FlexCell
Imports Sanford.Multimedia.Midi
Imports Sanford.Multimedia
Imports System.ServiceProcess
Imports Microsoft
Imports System.Runtime.InteropServices
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Threading.Timer
Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Converts a trimmed Roman numeral to a 0-based major-order index, "I"→0 through "VII"→6; any
    ''' other text, such as lower-case "iv", gives -1, so callers must test for -1 before indexing.
    ''' </summary>
    Public Function Det_IndexDegré(Degré As String) As Integer

        Select Case Trim(Degré)

            Case "I"
                Return 0
            Case "II"
                Return 1
            Case "III"
                Return 2
            Case "IV"
                Return 3
            Case "V"
                Return 4
            Case "VI"
                Return 5
            Case "VII"
                Return 6

            Case Else
                Return -1

        End Select

    End Function

    ''' <summary>
    ''' Minor-order counterpart, equal to (major index + 2) Mod 7: "I"→2 … "V"→6, then "VI"→0 and
    ''' "VII"→1; unknown text gives -1.
    ''' </summary>
    Public Function Det_IndexDegréMin(Degré As String) As Integer
        'mineure
        Select Case Trim(Degré)

            Case "I"
                Return 2
            Case "II"
                Return 3
            Case "III"
                Return 4
            Case "IV"
                Return 5
            Case "V"
                Return 6
            Case "VI"
                Return 0
            Case "VII"
                Return 1

            Case Else
                Return -1

        End Select

    End Function

    ''' <summary>
    ''' The slot index is reduced to its position within a row of seven (ind Mod 7), for example 23
    ''' → 2; the degree label at that position is read and converted with Det_IndexDegré.
    ''' </summary>
    Public Function Det_IndexDegré2(ind As Integer) As Integer
        Dim Num_Degré As Integer = 0
        Select Case ind

            ' A value outside 0..41 matches no case, so Num_Degré stays 0 and the first label is
            ' read.
            Case 0, 7, 14, 21, 28, 35
                Num_Degré = 0
            Case 1, 8, 15, 22, 29, 36
                Num_Degré = 1
            Case 2, 9, 16, 23, 30, 37
                Num_Degré = 2
            Case 3, 10, 17, 24, 31, 38
                Num_Degré = 3
            Case 4, 11, 18, 25, 32, 39
                Num_Degré = 4
            Case 5, 12, 19, 26, 33, 40
                Num_Degré = 5
            Case 6, 13, 20, 27, 34, 41
                Num_Degré = 6

        End Select

        Dim Degré As String
        Degré = TabTonsDegrés(Num_Degré).Text

        Return Det_IndexDegré(Degré)

    End Function

    ''' <summary>
    ''' Row of a slot in the 42-slot block, equal to Index \ 7 for 0..41, for example 30 → 4;
    ''' anything else gives -1.
    ''' </summary>
    Private Function Det_LigneTableGlobale(Index As Integer) As Integer
        'numéro de ligne dans la TableGlobale

        Select Case Index
            Case 0 To 6
                Det_LigneTableGlobale = 0
            Case 7 To 13
                Det_LigneTableGlobale = 1
            Case 14 To 20
                Det_LigneTableGlobale = 2
            Case 21 To 27
                Det_LigneTableGlobale = 3
            Case 28 To 34
                Det_LigneTableGlobale = 4
            Case 35 To 41
                Det_LigneTableGlobale = 5
            Case Else
                Det_LigneTableGlobale = -1

        End Select

    End Function

    ''' <summary>
    ''' Position of a slot within its row (ind Mod 7), computed only for 0..20, for example 16 → 2;
    ''' other values give -1.
    ''' </summary>
    Private Function Det_IndexDansLigne(ind As Integer) As Integer
        'numéro de Colone d'un bloc d'accord

        Select Case ind
            Case 0 To 6
                Det_IndexDansLigne = ind
            Case 7 To 13
                Det_IndexDansLigne = ind - 7
            Case 14 To 20
                Det_IndexDansLigne = ind - 14
            Case Else
                Det_IndexDansLigne = -1
        End Select

    End Function

    ''' <summary>
    ''' First slot of the row that holds Index, that is row × 7, for example 30 → 28; -1 outside
    ''' 0..41.
    ''' </summary>
    Private Function Det_IndexDegréI(Index As Integer) As Integer
        'numéro du premier accord du bloc

        Select Case Index
            Case 0 To 6
                Det_IndexDegréI = 0
            Case 7 To 13
                Det_IndexDegréI = 7
            Case 14 To 20
                Det_IndexDegréI = 14
            Case 21 To 27
                Det_IndexDegréI = 21
            Case 28 To 34
                Det_IndexDegréI = 28
            Case 35 To 41
                Det_IndexDegréI = 35
            Case Else
                Det_IndexDegréI = -1
        End Select

    End Function

    ''' <summary>
    ''' Blanks the text of every cell, including row 0 and column 0; colours and locks are left as
    ''' they are.
    ''' </summary>
    Public Sub EffacerGrid2()
        Dim i As Integer
        Dim j As Integer

        ' Redraw is suspended so the loop does not repaint once per cell; Refresh then paints once
        ' before redraw is turned back on.
        Grid2.AutoRedraw = False

        For i = 0 To Grid2.Rows - 1
            For j = 0 To Grid2.Cols - 1
                Grid2.Cell(i, j).Text = ""

            Next
        Next

        Grid2.Refresh()
        Grid2.AutoRedraw = True

    End Sub

    Public Sub EffacerTableEventH()

        Dim i As Integer
        Dim j, c As Integer

        ' UBound on each dimension makes the loops follow the table's declared size.
        For i = 0 To UBound(TableEventH)
            For j = 0 To UBound(TableEventH, 2)
                For c = 0 To UBound(TableEventH, 3)

                    ' Ligne = -1 marks an entry as empty; every field of the chord is reset.
                    TableEventH(i, j, c).Ligne = -1
                    TableEventH(i, j, c).Position = ""
                    TableEventH(i, j, c).Position = ""
                    TableEventH(i, j, c).Marqueur = ""
                    TableEventH(i, j, c).Tonalité = ""
                    TableEventH(i, j, c).Accord = ""
                    TableEventH(i, j, c).Gamme = ""
                    TableEventH(i, j, c).Mode = ""
                    TableEventH(i, j, c).Degré = 0
                    TableEventH(i, j, c).Détails = ""
                    TableEventH(i, j, c).Racine = ""
                    TableEventH(i, j, c).Répet = ""
                    TableEventH(i, j, c).NumAcc = 0
                    TableEventH(i, j, c).NumMagnéto = 0

                Next
            Next
        Next



    End Sub

    ''' <summary>
    ''' Clears the visible grid and then the data table; both are cleared together because they
    ''' index the same measures.
    ''' </summary>
    Public Sub EffacerTout()
        EffacerGrid2()
        EffacerTableEventH()
    End Sub

    ''' <summary>
    ''' Commits the marker text box to the active column, but only when the active cell is on the
    ''' marker row.
    ''' </summary>
    Public Sub EcritureMarqueur()
        Dim i As Integer
        Dim sep() As String

        Dim kpr As Boolean = Me.KeyPreview

        ' The box is hidden before the row check, so text typed while another row is active is
        ' dropped.
        TMarqueur.Visible = False
        If Grid2.ActiveCell.Row <> LigneMarqueurGrid2 Then Exit Sub

        ' The String argument is used as a single separator character (its first character,
        ' carriage return), so only the text before the first line break is kept.
        sep = TMarqueur.Text.Split(vbCrLf)
        Grid2.ActiveCell.Text = Trim(sep(0))
        ' The marker is stored only in layer (col, 1, 1) of TableEventH.
        TableEventH(Grid2.ActiveCell.Col, 1, 1).Marqueur = Trim(sep(0))

        For i = 0 To 4
            If PIANOROLLChargé(i) = True Then
                If Trim(sep(0)) <> "" Then
                    ' Piano-roll markers are keyed by the position string "col.1.1", for example
                    ' column 5 → "5.1.1"; an empty marker deletes the marker at that key instead
                    ' of adding one.
                    listPIANOROLL(i).AddMarq(Trim(sep(0)), CStr(Grid2.ActiveCell.Col) & ".1.1")
                Else
                    listPIANOROLL(i).DeleteMarq(CStr(Grid2.ActiveCell.Col) & ".1.1")
                End If

            End If
        Next
        ' Automation1 and Drums are refreshed whether or not any piano roll is loaded.
        Automation1.PListAcc = Det_ListAcc()
        Automation1.PListMarq = Det_ListMarq()
        Automation1.F4_Refresh()

        Drums.PListAcc = Det_ListAcc()
        Drums.PListMarq = Det_ListMarq()
        Drums.F2_Refresh()

        Maj_VueNotes()

    End Sub

    ''' <summary>
    ''' Commits a repeat count typed on the repeat row, after several checks: the text must be
    ''' numeric, and a count above 16 is capped at 16 and written back to the box.
    ''' </summary>
    Public Sub EcritureMarqueur2()
        Dim NB_Répet, i, index As Integer
        Dim ListeAcc As String
        Dim ListeGam As String
        Dim ListeMarq As String
        Dim ListeTon As String

        Dim kpr As Boolean = Me.KeyPreview

        TMarqueur2.Visible = False
        If Grid2.ActiveCell.Row <> LigneRépetGrid2 Then Exit Sub

        If Not IsNumeric(TMarqueur2.Text) Then
            Exit Sub
        End If

        index = Det_NumDerAccord()
        Dim sep() As String

        sep = TMarqueur2.Text.Split(vbCrLf)
        NB_Répet = CShort(sep(0))
        If NB_Répet > 16 Then
            TMarqueur2.Text = 16
            NB_Répet = 16
            sep(0) = "16"
        End If

        index = Det_NumDerAccord()
        ' The repeats must fit in the grid: with the last chord at 30, a count of 4 and
        ' NbMesuresGrid2 = 32, 30 + 3 = 33 > 32, so nothing is written.
        If index + (NB_Répet - 1) > NbMesuresGrid2 Then Exit Sub

        ' A zero or negative count is rejected before the undo snapshot is taken, so a refused
        ' edit leaves no undo entry.
        If NB_Répet <= 0 Then
            Exit Sub
        End If
        ' The column is saved for undo just before the grid cell and the table are changed.
        SAUV_Annuler(Grid2.ActiveCell.Col, Grid2.ActiveCell.Col)

        Grid2.ActiveCell.Text = sep(0)
        TableEventH(Grid2.ActiveCell.Col, 1, 1).Répet = sep(0)

        ' The lists are computed once and shared by every loaded piano roll; each roll then clears
        ' its drawing, refreshes and rebuilds its MIDI layers, in that order.
        ListeAcc = Trim(Det_ListAcc())
        ListeGam = Trim(Det_ListGam())
        ListeMarq = Trim(Det_ListMarq())
        ListeTon = Trim(Det_ListTon())

        For i = 0 To 4
            If PIANOROLLChargé(i) = True Then
                listPIANOROLL(i).PListAcc = ListeAcc
                listPIANOROLL(i).PListGam = ListeGam
                listPIANOROLL(i).PListMarq = ListeMarq
                listPIANOROLL(i).PListTon = ListeTon
                listPIANOROLL(i).Clear_graphique2()
                listPIANOROLL(i).F1_Refresh()
                listPIANOROLL(i).Maj_CalquesMIDI()
             End If
        Next

        Automation1.PListAcc = Det_ListAcc()
        Automation1.PListMarq = Det_ListMarq()
        Automation1.F4_Refresh()

        Drums.PListAcc = Det_ListAcc()
        Drums.PListMarq = Det_ListMarq()
        Drums.F2_Refresh()

        Maj_VueNotes()


    End Sub

    ''' <summary>
    ''' The clock tempo is updated from the control, and the duration shown in TextBox2 is
    ''' recalculated afterwards.
    ''' </summary>
    Private Sub Tempo_ValueChanged(sender As System.Object, e As System.EventArgs) Handles Tempo.ValueChanged

        Horloge1.BeatsPerMinute = CSng(Tempo.Value)
        TextBox2.Text = Calcul_Durée()


    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Répéter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Répéter.CheckedChanged

        ' Sans reprise (Nouveau, projet ouvert), Loops montre le passage unique qui sera joué.
        If Not Répéter.Checked Then NbBoucles.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Asks whether MIDI controllers should go into the exported file and sets ExporterCTRL before
    ''' ExportMIDI is called; the message reminds the user that the file covers only the span
    ''' between the Début and Terme locators.
    ''' </summary>
    Private Sub MenuExportsMIDI_Click(sender As Object, e As EventArgs) Handles MenuExportsMIDI.Click

        Call Cacher_FormTransparents()
        MessageHV.PTypBouton = "OuiNon"
        If LangueIHM = "fr" Then
            MessageHV.PTitre = "Export CTRL"
            MessageHV.PContenuMess = "Souhaitez-vous exporter les contrôleurs MIDI (Volume, Pan, PRG) dans le fichier MIDI ?" & vbCrLf & vbCrLf & "Remarque importante : le fichier MIDI est créé entre le délimiteur de début " & Début.Text & " et le délimiteur de fin " & Terme.Text & "."

        Else
            MessageHV.PTitre = "CTRL Export"
            MessageHV.PContenuMess = "Do you wish to export MIDI controlers (Volume, Pan, PRG) in the MIDI file  ?" & vbCrLf & vbCrLf & "Important note: the MIDI file is created between the start locator " & Début.Text & " and the end locator " & Terme.Text & "."

        End If

        Call Cacher_FormTransparents()
        MessageHV.ShowDialog()
        ' Any answer other than "Oui", including closing the dialog, turns controller export off.
        If MessageHV.PSortie = "Oui" Then
            ExporterCTRL = True

        Else
            ExporterCTRL = False

        End If

        ExportMIDI()

        ' The cursor is reset after the export returns.
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Polls flags set elsewhere during playback and updates the labels from this timer tick; each
    ''' flag is cleared after its update, so one signal gives one update.
    ''' </summary>
    Private Sub Tempo_Aff_EventH_Tick(sender As System.Object, e As System.EventArgs) Handles Tempo_Aff_EventH.Tick

        Dim NumAcc As Integer
        Dim acc As String

        If CallB_Aff_Acc = True Then

            PointAffAccord += 1
            ' The read pointer picks the chord number, and Val turns it into a Grid2 column
            ' (non-numeric text gives column 0); the pointer moves forward only after the labels
            ' are set.
            NumAcc = Arrangement1.NumAccords.PointeurLect
            acc = Arrangement1.NumAccords.NumAcc(NumAcc)
            Label16.Text = Grid2.Cell(2, CInt(Val(acc))).Text
            Label17.Text = Grid2.Cell(2, CInt(Val(acc))).Text

            CallB_Aff_Acc = False
            Arrangement1.NumAccords.PointeurLect += 1

        End If

        If CallB_Aff_NumMes = True Then

            ' The measure label text is taken from ListNumMes in sequence, and AffNumMes moves
            ' forward by one each time.
            acc = ListNumMes(AffNumMes)
            AffNumMes += 1
            If Transport.Visible Then Transport.Label1.Text = acc
            Label6.Text = acc
            Label31.Text = acc
            Label15.Text = acc
            CallB_Aff_NumMes = False

        End If

        ' The end flag is not cleared here; it only triggers StopPlay.
        If CallB_Aff_FIN Then

            StopPlay()

        End If

    End Sub

    ''' <summary>
    ''' Moves the shared field NumAcc to the next column after its current value whose chord cell in
    ''' row 2 is not empty, and returns that column as text. For example, with NumAcc = 3 and chords
    ''' in columns 3 and 7, it returns "7" and NumAcc becomes 7. If no chord is found, it returns ""
    ''' and NumAcc is left one higher.
    ''' </summary>
    Public Function Det_Numacc() As String

        Dim i As Integer
        Dim Num As String = ""

        NumAcc = NumAcc + 1

        For i = NumAcc To NbMesuresGrid2

            If Grid2.Cell(2, i).Text <> "" Then
                Num = i
                NumAcc = i
                Exit For
            End If
        Next

        Return Num

    End Function

    Private Sub Button4_Click_1(sender As System.Object, e As System.EventArgs)


        Dim Ind As Integer

        Ind = Det_IndexGénérateur(2, 3)
        Ind = Det_IndexPisteMidi(21)


    End Sub

    Private Sub Button5_Click_1(sender As System.Object, e As System.EventArgs)

        Calcul_AutoVoicingZ()
        CalculArp(False)

        VisuN.ShowDialog()

    End Sub

    Private Sub TMarqueur_TextChanged(sender As System.Object, e As System.EventArgs)


    End Sub

    ''' <summary>
    ''' Sets Clef from the first word of the selected key, using Latin note names when the interface
    ''' is French. During loading, the tables are set up for C and A. Otherwise the minor combo box
    ''' is aligned, the relative minor is found, the chord, degree and cadence tables are rebuilt,
    ''' and the degree and cadence buttons are recoloured.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Dim i As Integer
        Dim cour As String
        Dim min As String
        Dim mintrad As String

        Dim tabcours() As String = Split(Trim(ComboBox1.Text), " ")
        If LangueIHM = "fr" Then
            Clef = Det_ClefLat(Trim(tabcours(0)))

        Else
            Clef = Det_Clef(Trim(tabcours(0)))

        End If

        If EnChargement = True Then
            Call Maj_TableGlobalAcc("C", "A")
            Call Maj_TabTons(0)
            Call Maj_TableCoursAccInit()

            Call CAD_Maj_TableCoursAccInit()

        Else

            ' The two combo boxes are index-aligned (a major key and its relative minor);
            ' ComboBox2's handler copies the index back to ComboBox1.
            ComboBox2.SelectedIndex = ComboBox1.SelectedIndex
            ComboBox2.Refresh()

            tabcours = Split(Trim(ComboBox1.Text), " ")
            cour = Trim(tabcours(0))

            ' The relative minor is translated to English note names before it is passed on with
            ' the major key.
            min = Det_TonaMinCours4(ComboBox1.Text)

            mintrad = TradNote_AnglMinMaj(min)

            Call Maj_TableGlobalAcc(Trim(cour), Trim(mintrad))

            ' The degree labels are rebuilt using ComboBox23's selected index.
            Call Maj_TabTons(Trim(ComboBox23.SelectedIndex))

            ComboBox2.Refresh()
            Me.Refresh()

            Call CAD_Maj_TableGlobalAcc()
            Me.Refresh()

            Call RAZ_CouleurMarquée()

            Dim tonalité As String

            tonalité = Det_TonaCours2()

            tonalité = Trim(tonalité)

            ' The key is stored with the " Maj" suffix for later input.
            Entrée_Tonalité = Trim(tonalité & " Maj")

            ' All seven degree buttons and all five cadence buttons take the colour that
            ' DicoCouleur gives for the current key.
            For i = 0 To 6
                TabTons(i).BackColor = DicoCouleur(tonalité)
            Next

            For i = 0 To 4
                TabCadDegrés(i).BackColor = DicoCouleur(tonalité)
            Next
            Me.Refresh()

        End If


    End Sub

    Private Sub ComboBox2_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        'Synchro liste déroulante minorQ / majeure

        If EnChargement = False Then ComboBox1.SelectedIndex = ComboBox2.SelectedIndex Else ComboBox1.SelectedIndex = ComboBox2.SelectedIndex


    End Sub

    ''' <summary>
    ''' One-shot timer: it silences every note and then stops itself, so it fires once for each
    ''' Start.
    ''' </summary>
    Private Sub TimerToutesNotesOff_Tick(sender As System.Object, e As System.EventArgs) Handles TimerToutesNotesOff.Tick
        ToutesNotesOff()

        TimerToutesNotesOff.Stop()


    End Sub

    ''' <summary>
    ''' After confirmation, copies every per-track setting of one variation to another; choosing the
    ''' same variation twice does nothing.
    ''' </summary>
    Private Sub ButCopy_Click(sender As System.Object, e As System.EventArgs) Handles ButCopy.Click

        If ComboCopy1.SelectedIndex = ComboCopy2.SelectedIndex Then Exit Sub

        Dim Ind1 As Integer
        Dim Ind2 As Integer
        Dim i As Integer
        Dim Gen1, Gen2 As Integer

        Gen1 = ComboCopy1.SelectedIndex
        Gen2 = ComboCopy2.SelectedIndex

        MessageHV.PTypBouton = "OuiNon"
        If LangueIHM = "fr" Then
            MessageHV.PTitre = "Copie de Variations"
            MessageHV.PContenuMess = "Confirmez-vous la copie de Variation " & Str(Gen1 + 1) & " vers Variation " & Str(Gen2 + 1) & " ?"

        Else
            MessageHV.PTitre = "Variations copy"
            MessageHV.PContenuMess = "Do you confirm the copy from Variation " & Str(Gen1 + 1) & " to Variation " & Str(Gen2 + 1) & " ?"

        End If

        Call Cacher_FormTransparents()
        MessageHV.ShowDialog()

        If MessageHV.PSortie = "Oui" Then
        Else
            Exit Sub

        End If

        ' Ind1 and Ind2 are the first of six consecutive control indexes for the source and target
        ' variations; the loop copies offsets 0 to 5.
        Ind1 = Det_IndexGénérateur(i, Gen1)
        Ind2 = Det_IndexGénérateur(i, Gen2)
        For i = 0 To 5
            SelBloc(Ind2 + i).Checked = SelBloc(Ind1 + i).Checked

            PisteMotif(Ind2 + i).SelectedIndex = PisteMotif(Ind1 + i).SelectedIndex
            PisteDurée(Ind2 + i).SelectedIndex = PisteDurée(Ind1 + i).SelectedIndex
            PisteOctave(Ind2 + i).SelectedIndex = PisteOctave(Ind1 + i).SelectedIndex
            PisteDyn(Ind2 + i).SelectedIndex = PisteDyn(Ind1 + i).SelectedIndex
            PisteAccent(Ind2 + i).SelectedIndex = PisteAccent(Ind1 + i).SelectedIndex
            PistePRG(Ind2 + i).SelectedIndex = PistePRG(Ind1 + i).SelectedIndex
            PisteRadio1(Ind2 + i).Checked = PisteRadio1(Ind1 + i).Checked
            PisteRadio2(Ind2 + i).Checked = PisteRadio2(Ind1 + i).Checked
            PisteRadio3(Ind2 + i).Checked = PisteRadio3(Ind1 + i).Checked
            PisteSouche(Ind2 + i).SelectedIndex = PisteSouche(Ind1 + i).SelectedIndex
            PisteRetard(Ind2 + i).SelectedIndex = PisteRetard(Ind1 + i).SelectedIndex
            PisteDébut(Ind2 + i).Checked = PisteDébut(Ind1 + i).Checked
        Next
    End Sub


    ''' <summary>
    ''' Cut-style delete on the chord tab (OngletCours_Edition 0); the first column cannot be
    ''' deleted.
    ''' </summary>
    Private Sub EffacerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EffacerToolStripMenuItem.Click
        Select Case OngletCours_Edition

            Case 0

                If Grid2.Selection.FirstCol > 1 Then

                    ' Rows 1 to 12 are unlocked only while the cut runs, after an undo snapshot of
                    ' the selected columns, and are locked again before Automation1 and Drums are
                    ' refreshed.
                    Grid2.Range(1, 1, 12, Grid2.Cols - 1).Locked = False
                    SAUV_Annuler(Grid2.Selection.FirstCol, Grid2.Selection.LastCol)

                    Grid2.Selection.CutData()

                    CouperClip()

                    ' Repeats are recalculated from the last selected column, then voicings are
                    ' recalculated before the piano rolls get the new lists.
                    Maj_Répétition2(Grid2.Selection.LastCol)

                    Calcul_AutoVoicingZ()

                    Dim ListeAcc As String
                    Dim ListeGam As String
                    Dim ListeMarq As String
                    Dim ListeTon As String
                    Dim i As Integer

                    ListeAcc = Trim(Det_ListAcc())
                    ListeGam = Trim(Det_ListGam())
                    ListeMarq = Trim(Det_ListMarq())
                    ListeTon = Trim(Det_ListTon())

                    For i = 0 To 4
                        If PIANOROLLChargé(i) = True Then
                            listPIANOROLL(i).PListAcc = ListeAcc
                            listPIANOROLL(i).PListGam = ListeGam
                            listPIANOROLL(i).PListMarq = ListeMarq
                            listPIANOROLL(i).PListTon = ListeTon
                            listPIANOROLL(i).Clear_graphique2()
                            listPIANOROLL(i).F1_Refresh()
                            listPIANOROLL(i).Maj_CalquesMIDI()

                        End If
                    Next
                    Grid2.Range(1, 1, 12, Grid2.Cols - 1).Locked = True

                    Automation1.PListAcc = Det_ListAcc()
                    Automation1.PListMarq = Det_ListMarq()
                    Automation1.F4_Refresh()

                    Drums.PListAcc = Det_ListAcc()
                    Drums.PListMarq = Det_ListMarq()
                    Drums.F2_Refresh()

                Else
                    Dim texte, caption As String

                    If LangueIHM = "fr" Then
                        texte = "Il n'est pas possible de supprimer la première colonne."
                        caption = "Avertissement"

                    Else
                        texte = "It is not possible to delete the first column."
                        caption = "Avertissement"

                    End If
                    Call Cacher_FormTransparents()
                    MessageBox.Show(texte, caption, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Packs all chords to the left. Every column with a chord in row 2 is collected (marker,
    ''' chord, variation, old column) along with a copy of its TableEventH entry. The grid is
    ''' cleared and the chords are written back to columns 1, 2, 3… in their old order, so chords at
    ''' 2, 5 and 9 end up at 1, 2 and 3. TableEventH is then rewritten to match.
    ''' </summary>
    Public Sub AccConcentrer()

        Dim i, j As Integer
        Dim MotsTona As Object

        Dim ListeAcc As New List(Of Accgrid2)
        Dim ListeEvH As New List(Of EventH)

        'Effacer grille accord
        'Effact TableEventH
        'Se positionner au début des accords, Memoriser n°accord origine & certains champs pour EventH
        'Relancer le recheregement auto dans grille & TableEventH


        Grid2.Refresh()


        For i = 1 To NbMesuresGrid2

            If Trim(Grid2.Cell(2, i).Text) <> "" Then

                Dim NewGrid As New Accgrid2
                NewGrid.Marqueur = Trim(Grid2.Cell(LigneMarqueurGrid2, i).Text)
                NewGrid.Accord = Trim(Grid2.Cell(2, i).Text)
                NewGrid.Magneto = IdentVariation(i)
                NewGrid.PosOld = i

                ListeAcc.Add(NewGrid)

                Dim NewEventH As New EventH
                NewEventH.Accord = TableEventH(i, 1, 1).Accord
                NewEventH.Degré = TableEventH(i, 1, 1).Degré
                NewEventH.Détails = TableEventH(i, 1, 1).Détails
                NewEventH.Gamme = TableEventH(i, 1, 1).Gamme
                NewEventH.Ligne = TableEventH(i, 1, 1).Ligne
                NewEventH.Marqueur = TableEventH(i, 1, 1).Marqueur
                NewEventH.Mode = TableEventH(i, 1, 1).Mode
                NewEventH.Tonalité = TableEventH(i, 1, 1).Tonalité
                ' NumAcc and Position keep the old column, so a chord moved from 5 to 2 still
                ' carries NumAcc 5 and Position "5.1.1".
                NewEventH.NumAcc = i
                NewEventH.NumMagnéto = TableEventH(i, 1, 1).NumMagnéto
                NewEventH.Position = Trim(Str(i) & ".1.1")

                ListeEvH.Add(NewEventH)

            End If

        Next

        ' The marker and chord rows are cleared before the rewrite, so no chord remains in its old
        ' column.
        Call EffacerGrid2_4()

        For Each Acc As Accgrid2 In ListeAcc

            ' j is the 1-based destination column, taken from the chord's place in the collected
            ' list.
            j = ListeAcc.IndexOf(Acc) + 1

            Grid2.Cell(LigneMarqueurGrid2, j).Text = Acc.Marqueur
            Grid2.Cell(2, j).Text = Acc.Accord

            Dim Tonalité As String
            Dim maj As String
            Tonalité = ListeEvH(j - 1).Tonalité

            ' The cell colour is looked up from the first word of the relative major of the
            ' chord's stored key.
            maj = Det_RelativeMajeure2(Tonalité)
            MotsTona = Split(maj, " ")

            Grid2.Cell(2, j).BackColor = DicoCouleur(Trim(MotsTona(0)))
            Grid2.Cell(2, j).ForeColor = DicoCouleurLettre(MotsTona(0))

            ChoixVariationGrid2(j, j, Acc.Magneto + 4)

        Next


        ' Only layer (col, 1, 1) is rewritten; the other layers keep their contents.
        For Each EvH As EventH In ListeEvH

            i = ListeEvH.IndexOf(EvH)

            TableEventH(i + 1, 1, 1).Accord = ListeEvH(i).Accord
            TableEventH(i + 1, 1, 1).Degré = ListeEvH(i).Degré
            TableEventH(i + 1, 1, 1).Détails = ListeEvH(i).Détails
            TableEventH(i + 1, 1, 1).Gamme = ListeEvH(i).Gamme
            TableEventH(i + 1, 1, 1).Ligne = ListeEvH(i).Ligne
            TableEventH(i + 1, 1, 1).Marqueur = ListeEvH(i).Marqueur
            TableEventH(i + 1, 1, 1).Mode = ListeEvH(i).Mode
            TableEventH(i + 1, 1, 1).Tonalité = ListeEvH(i).Tonalité
            TableEventH(i + 1, 1, 1).NumAcc = ListeEvH(i).NumAcc
            TableEventH(i + 1, 1, 1).NumMagnéto = ListeEvH(i).NumMagnéto
            TableEventH(i + 1, 1, 1).Position = ListeEvH(i).Position

        Next

        ' The last chord went to column i + 1, so clearing starts after it.
        For i = i + 2 To NbMesuresGrid2

            TableEventH(i, 1, 1).Ligne = -1

            TableEventH(i, 1, 1).Accord = ""

        Next

    End Sub

    ''' <summary>
    ''' Clears only the marker row and the chord row from column 1 onward and resets the chord-cell
    ''' background to white; every column is unlocked and stays unlocked when the routine ends.
    ''' </summary>
    Public Sub EffacerGrid2_4()

        Dim i, j As Integer

        Grid2.AutoRedraw = False

        For i = 0 To Grid2.Cols - 1

            Grid2.Column(i).Locked = False

        Next

        For j = 1 To Grid2.Cols - 1

            Grid2.Cell(LigneMarqueurGrid2, j).Text = ""
            Grid2.Cell(2, j).Text = ""
            Grid2.Cell(2, j).BackColor = Color.White

        Next

        Grid2.AutoRedraw = True
        Grid2.Refresh()

    End Sub

    Private Sub TabPage3_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub Grid2_DoubleClick(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles Grid2.DoubleClick


    End Sub

End Class
