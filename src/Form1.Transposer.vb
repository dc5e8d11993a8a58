' Transposes the chord columns of Grid2 and keeps each column's TableEventH(c, 1, 1) record
' (chord, mode, scale, tonality and, in Transposer3, root) in step with the grid text and colours.
' After each transposition the chord, scale and tonality lists are rebuilt with Det_ListAcc,
' Det_ListGam and Det_ListTon and pushed into each loaded piano roll in listPIANOROLL. The
' scale-choice button follows the same flow: it edits TableEventH and Grid2, then refreshes the
' piano rolls. The file also holds MIDI note-on, note-off and volume helpers on
' SortieMidi(ChoixSortieMidi), layout toggles for the grid panel, docking of piano-roll forms into
' TabControl4, and the MIDI layer export.
Imports FlexCell
Imports Midi

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens piano roll number n_PRoll at the grid's active column, but only when the song has
    ''' chords; it shows the wait cursor while it works.
    ''' </summary>
    Public Sub Ouverture_PianoRoll2(n_PRoll As Integer)
        Dim Npiano As Integer
        Npiano = n_PRoll

        Me.Cursor = Cursors.WaitCursor

        ' The start measure is stored even when the chord list turns out blank and the roll is not
        ' shown.
        Me.listPIANOROLL(Npiano).PStartMeasure = Me.Grid2.ActiveCell.Col

        Dim AccInit As String
        'recup listeAcc
        AccInit = Det_ListAcc()

        ' A blank chord list leaves the roll closed and unflagged; only the cursor is restored.
        If Trim(AccInit) <> "" Then

            Me.listPIANOROLL(Npiano).PListAcc = AccInit
            Me.listPIANOROLL(Npiano).PListGam = Det_ListGam()

            ' Setting this flag is what lets Transposer, Transposer3 and similar callers push
            ' later list updates into this roll.
            Me.PIANOROLLChargé(Npiano) = True
            Me.listPIANOROLL(Npiano).F1.StartPosition = FormStartPosition.CenterScreen

            Me.listPIANOROLL(Npiano).PStartMeasure = Me.Grid2.ActiveCell.Col
            Me.listPIANOROLL(Npiano).F1_Refresh()

            Me.listPIANOROLL(Npiano).F1.Show()
            Me.listPIANOROLL(Npiano).Graphique_Position()
        End If

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub Form1_Move(sender As Object, e As EventArgs) Handles Me.Move

    End Sub

    Private Sub Transpo1_Click(sender As Object, e As EventArgs)
        ' Each TranspoN handler saves the selected columns with SAUV_Annuler before they change,
        ' then shifts them by N positions of the note list.
        SAUV_Annuler(Me.Grid2.Selection.FirstCol, Me.Grid2.Selection.LastCol)
        Call Transposer(1, Me.Grid2.Selection.FirstCol, Me.Grid2.Selection.LastCol)
    End Sub

    Private Sub Transpo2_Click(sender As Object, e As EventArgs)
        SAUV_Annuler(Me.Grid2.Selection.FirstCol, Me.Grid2.Selection.LastCol)
        Call Transposer(2, Me.Grid2.Selection.FirstCol, Me.Grid2.Selection.LastCol)
    End Sub

    Private Sub Transpo3_Click(sender As Object, e As EventArgs)
        SAUV_Annuler(Me.Grid2.Selection.FirstCol, Me.Grid2.Selection.LastCol)
        Call Transposer(3, Me.Grid2.Selection.FirstCol, Me.Grid2.Selection.LastCol)
    End Sub

    'transposition 4 demi-tons
    Private Sub Transpo4_Click(sender As Object, e As EventArgs)
        SAUV_Annuler(Me.Grid2.Selection.FirstCol, Me.Grid2.Selection.LastCol)
        Call Transposer(4, Me.Grid2.Selection.FirstCol, Me.Grid2.Selection.LastCol)
    End Sub

    Private Sub Transpo5_Click(sender As Object, e As EventArgs)
        SAUV_Annuler(Me.Grid2.Selection.FirstCol, Me.Grid2.Selection.LastCol)
        Call Transposer(5, Me.Grid2.Selection.FirstCol, Me.Grid2.Selection.LastCol)
    End Sub


    Private Sub Transpo6_Click(sender As Object, e As EventArgs)
        SAUV_Annuler(Me.Grid2.Selection.FirstCol, Me.Grid2.Selection.LastCol)
        Call Transposer(6, Me.Grid2.Selection.FirstCol, Me.Grid2.Selection.LastCol)
    End Sub


    'transposition 7 demi-tons (7.......7)
    Private Sub Transpo7_Click(sender As Object, e As EventArgs)
        SAUV_Annuler(Me.Grid2.Selection.FirstCol, Me.Grid2.Selection.LastCol)
        Call Transposer(7, Me.Grid2.Selection.FirstCol, Me.Grid2.Selection.LastCol)
    End Sub

    Private Sub Transpo8_Click(sender As Object, e As EventArgs)
        SAUV_Annuler(Me.Grid2.Selection.FirstCol, Me.Grid2.Selection.LastCol)
        Call Transposer(8, Me.Grid2.Selection.FirstCol, Me.Grid2.Selection.LastCol)
    End Sub

    Private Sub Transpo9_Click(sender As Object, e As EventArgs)
        SAUV_Annuler(Me.Grid2.Selection.FirstCol, Me.Grid2.Selection.LastCol)
        Call Transposer(9, Me.Grid2.Selection.FirstCol, Me.Grid2.Selection.LastCol)
    End Sub

    Private Sub Transpo10_Click(sender As Object, e As EventArgs)
        SAUV_Annuler(Me.Grid2.Selection.FirstCol, Me.Grid2.Selection.LastCol)
        Call Transposer(10, Me.Grid2.Selection.FirstCol, Me.Grid2.Selection.LastCol)
    End Sub

    Private Sub Transpo11_Click(sender As Object, e As EventArgs)
        SAUV_Annuler(Me.Grid2.Selection.FirstCol, Me.Grid2.Selection.LastCol)
        Call Transposer(11, Me.Grid2.Selection.FirstCol, Me.Grid2.Selection.LastCol)
    End Sub

    ''' <summary>
    ''' Shifts every non-empty chord column between FirstC and LastC up by Num positions, rewriting
    ''' the chord in row 2 and the Mode, Gamme and Tonalité fields, then recolouring and re-spelling
    ''' the column.
    ''' </summary>
    Public Sub Transposer(Num As Integer, FirstC As Integer, LastC As Integer)
        'transposition des accords et mode Maj
        Dim c, i As Integer
        Dim N As String
        Dim Macc, mGam, mTon As String
        ' Twelve sharp-spelled names; a note's position in this list is its lookup index.
        Dim ListNdé As New List(Of String)

        ListNdé.Add("C")
        ListNdé.Add("C#")
        ListNdé.Add("D")
        ListNdé.Add("D#")
        ListNdé.Add("E")
        ListNdé.Add("F")
        ListNdé.Add("F#")
        ListNdé.Add("G")
        ListNdé.Add("G#")
        ListNdé.Add("A")
        ListNdé.Add("A#")
        ListNdé.Add("B")

        ' Must run before the loop because ListNotesMajd is indexed below.
        Call Maj_ListNotesMajd()

        For c = FirstC To LastC
            Macc = Trim(Grid2.Cell(2, c).Text)
            If Macc <> "" Then
                Dim Yacc() As String  'Accord
                Dim NoteTransp As String
                Yacc = Macc.Split(" ")
                ' TradD is applied before the lookup, so its result must be one of the twelve
                ' names above for IndexOf to find it.
                Yacc(0) = TradD(Yacc(0))

                i = ListNdé.IndexOf(Yacc(0))
                ' The lookup is position plus Num: for a root at index 9 ("A") and Num = 5 the new
                ' root is ListNotesMajd(14). With roots up to 11 and Num up to 11 the index
                ' reaches 22, so ListNotesMajd needs at least 23 entries.
                Yacc(0) = ListNotesMajd(i + Num)
                ' Only the first token is replaced; Join puts back any remaining tokens unchanged.
                Grid2.Cell(2, c).Text = Join(Yacc, " ")
                TableEventH(c, 1, 1).Accord = Trim(Grid2.Cell(2, c).Text)
                Yacc = TableEventH(c, 1, 1).Mode.Split(" ")
                Yacc(0) = TradD(Yacc(0))
                i = ListNdé.IndexOf(Yacc(0))
                NoteTransp = ListNotesMajd(i + Num)
                ' Unlike the chord, the mode keeps only its first two tokens, so Mode must have at
                ' least a note and one word or Yacc(1) fails.
                TableEventH(c, 1, 1).Mode = Trim(NoteTransp & " " & Yacc(1))
                Yacc = TableEventH(c, 1, 1).Gamme.Split(" ")
                Yacc(0) = TradD(Yacc(0))
                i = ListNdé.IndexOf(Yacc(0))
                NoteTransp = ListNotesMajd(i + Num)
                TableEventH(c, 1, 1).Gamme = Trim(NoteTransp & " " & Yacc(1))
                Grid2.Cell(LigneGammeGrid2, c).Text = Trim(TableEventH(c, 1, 1).Gamme)

                Yacc = TableEventH(c, 1, 1).Tonalité.Split(" ")
                Yacc(0) = TradD(Yacc(0))

                i = ListNdé.IndexOf(Yacc(0))
                NoteTransp = ListNotesMajd(i + Num)
                TableEventH(c, 1, 1).Tonalité = Trim(NoteTransp & " " & Yacc(1))
                N = TableEventH(c, 1, 1).Tonalité
                ' The colour key is the first token of the relative major, so a tonality and its
                ' relative major get the same colours in both rows.
                N = Det_RelativeMajeure2(N)

                Dim TabNacc() As String
                TabNacc = Split(N, " ")

                Grid2.Cell(2, c).BackColor = DicoCouleur(Trim(TabNacc(0)))
                Grid2.Cell(2, c).ForeColor = DicoCouleurLettre(TabNacc(0))
                Grid2.Cell(LigneGammeGrid2, c).BackColor = DicoCouleur(Trim(TabNacc(0)))
                Grid2.Cell(LigneGammeGrid2, c).ForeColor = DicoCouleurLettre(TabNacc(0))

                ' Only a tonality other than exactly "C Maj" goes through Det_Alter, which may
                ' respell the chord and scale roots.
                If TableEventH(c, 1, 1).Tonalité <> "C Maj" Then
                    Call Det_Alter(c)
                End If
            End If
        Next c

        ' The lists are rebuilt once, after the whole range has changed, so every roll sees one
        ' consistent state.
        Macc = Det_ListAcc()
        mGam = Det_ListGam()
        mTon = Det_ListTon()

        mTon = Trim(mTon)
        For c = 0 To 4
            ' Only the five roll slots that were opened, flagged in PIANOROLLChargé, are
            ' refreshed.
            If PIANOROLLChargé(c) = True Then
                listPIANOROLL(c).PListAcc = Trim(Macc)
                listPIANOROLL(c).PListGam = Trim(mGam)
                listPIANOROLL(c).PListTon = mTon
                listPIANOROLL(c).F1_Refresh()
            End If
        Next
    End Sub
    ''' <summary>
    ''' Shifts the chord columns FirstC to LastC by Num steps in either direction through
    ''' Transposer_Note. It also moves the voice root and refreshes each loaded roll's MIDI layers.
    ''' </summary>
    Public Sub Transposer3(Num As Integer, FirstC As Integer, LastC As Integer)
        'transposition des accords et mode Maj
        Dim c As Integer
        Dim Macc, mGam, mTon As String

        ' A zero shift changes nothing, so no refresh is done.
        If Num = 0 Then
            Exit Sub
        End If

        For c = FirstC To LastC
            ' The chord is read from TableEventH; the grid cell is checked only to skip empty
            ' columns.
            Macc = Trim(TableEventH(c, 1, 1).Accord)
            If Trim(Grid2.Cell(2, c).Text) <> "" Then
                Dim Yacc() As String  'Accord

                Yacc = Macc.Split(" ")
                ' Transposer_Note takes a signed Num, so the same code handles shifting up or
                ' down.
                Yacc(0) = Trim(Transposer_Note(Num, Yacc(0)))
                TableEventH(c, 1, 1).Accord = Trim(Join(Yacc, " "))
                ' The grid shows TradEventHLat of the stored chord, not the stored text itself.
                Grid2.Cell(2, c).Text = TradEventHLat(TableEventH(c, 1, 1).Accord)

                Yacc = TableEventH(c, 1, 1).Mode.Split(" ")
                Yacc(0) = Trim(Transposer_Note(Num, Yacc(0)))
                TableEventH(c, 1, 1).Mode = Join(Yacc, " ")

                Yacc = TableEventH(c, 1, 1).Gamme.Split(" ")
                Yacc(0) = Trim(Transposer_Note(Num, Yacc(0)))
                TableEventH(c, 1, 1).Gamme = Join(Yacc, " ")
                Grid2.Cell(LigneGammeGrid2, c).Text = TradEventHLat(Trim(TableEventH(c, 1, 1).Gamme))

                Yacc = TableEventH(c, 1, 1).Tonalité.Split(" ")
                Yacc(0) = Trim(Transposer_Note(Num, Yacc(0)))
                ' All tokens are kept here, unlike Transposer, which rebuilds from two tokens.
                TableEventH(c, 1, 1).Tonalité = Join(Yacc, " ")
                Dim N As String
                N = TableEventH(c, 1, 1).Tonalité
                N = Det_RelativeMajeure2(N)


                Dim TabNacc() As String
                TabNacc = Split(N, " ")


                Grid2.Cell(2, c).BackColor = DicoCouleur(Trim(TabNacc(0)))
                Grid2.Cell(2, c).ForeColor = DicoCouleurLettre(TabNacc(0))
                Grid2.Cell(LigneGammeGrid2, c).BackColor = DicoCouleur(Trim(TabNacc(0)))
                Grid2.Cell(LigneGammeGrid2, c).ForeColor = DicoCouleurLettre(TabNacc(0))

                If TableEventH(c, 1, 1).Tonalité <> "C Maj" Then
                    Call Det_Alter(c)
                End If

                ' La racine de la voix (ligne 12) monte ou descend du même intervalle.
                TableEventH(c, 1, 1).Racine = TRacine2(TRacine2.IndexOf(Trim(TableEventH(c, 1, 1).Racine)) + Num)
                ' The root was moved to the entry Num positions away in TRacine2, so the old root
                ' must be found in that list and the shifted position must stay inside it.
                Grid2.Cell(LigneRacineGrid2, c).Text = TableEventH(c, 1, 1).Racine
            End If
        Next c

        Macc = Det_ListAcc()
        mGam = Det_ListGam()
        mTon = Det_ListTon()

        mTon = Trim(mTon)
        For c = 0 To 4
            If PIANOROLLChargé(c) = True Then
                listPIANOROLL(c).PListAcc = Trim(Macc)
                listPIANOROLL(c).PListGam = Trim(mGam)
                listPIANOROLL(c).PListTon = mTon
                listPIANOROLL(c).F1_Refresh()
                ' Besides the lists, each loaded roll's MIDI layers are recomputed after the
                ' shift.
                listPIANOROLL(c).Maj_CalquesMIDI()
            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns the note name that lies num steps from nomNote. Positive steps use the ascending
    ''' list with ListNotesMajd; zero or negative steps use the descending list with
    ''' ListNotesMajd_Inv.
    ''' </summary>
    Public Function Transposer_Note(num As Integer, nomNote As String) As String

        Dim ListNdé As New List(Of String)
        Dim ListNdéINV As New List(Of String)
        ' A blank note name gives this default "C".
        Dim sortie As String = "C"

        nomNote = Trim(nomNote)

        ListNdé.Add("C")
        ListNdé.Add("C#")
        ListNdé.Add("D")
        ListNdé.Add("D#")
        ListNdé.Add("E")
        ListNdé.Add("F")
        ListNdé.Add("F#")
        ListNdé.Add("G")
        ListNdé.Add("G#")
        ListNdé.Add("A")
        ListNdé.Add("A#")
        ListNdé.Add("B")


        ' In the reversed list a downward shift becomes a growing index (j - num with num
        ' negative), so both branches only ever add to the index.
        ListNdéINV.Add("B")
        ListNdéINV.Add("A#")
        ListNdéINV.Add("A")
        ListNdéINV.Add("G#")
        ListNdéINV.Add("G")
        ListNdéINV.Add("F#")
        ListNdéINV.Add("F")
        ListNdéINV.Add("E")
        ListNdéINV.Add("D#")
        ListNdéINV.Add("D")
        ListNdéINV.Add("C#")
        ListNdéINV.Add("C")

        Call Maj_ListNotesMajd()


        If nomNote <> "" Then

            nomNote = TradD(nomNote)
            Dim j As Integer
            ' Upward: "D" is index 2, so num = 3 reads ListNotesMajd(5).
            If num > 0 Then
                j = ListNdé.IndexOf(nomNote)
                sortie = ListNotesMajd(j + num)
            Else
                j = ListNdéINV.IndexOf(nomNote)
                ' Downward, and also num = 0: "D" is index 9 in ListNdéINV, so num = -2 reads
                ' ListNotesMajd_Inv(11).
                sortie = ListNotesMajd_Inv(j - num)
            End If

            Return sortie
        Else
            Return sortie
        End If


    End Function

    Public Sub Det_Alter(m As Integer)
        'dans le cas ou le morceau fuit et firt passer la tonalité au delà de C Maj, celle ci doit être ramenée dans la clé de Cmin ou Cmaj

        Dim alteration As String
        ' Flat spelling is the default; it changes to sharp only when the tonic's position allows.
        alteration = "b"

        Dim Mots() As String
        Mots = TableEventH(m, 1, 1).Tonalité.Split(" ")

        ' A tonic not in Harmonie.listMaj is replaced through Dico_MajHorsClef and written back
        ' before the sharp-or-flat choice, so the choice sees the mapped tonic.
        If Harmonie.listMaj.IndexOf(Mots(0)) = -1 Then
            'The tonalité is out of key
            Mots(0) = Dico_MajHorsClef(Mots(0))
            TableEventH(m, 1, 1).Tonalité = Join(Mots)
        End If

        ' Positions 0 to 6 select sharps. A tonic still missing after mapping gives -1 and also
        ' selects sharps.
        If Harmonie.listMaj.IndexOf(Mots(0)) <= 6 Then
            alteration = "#"
        End If

        'si l'accord est hors clé on le corrige pour le réinscrire dans la clé de C Maj/Min
        Mots = TableEventH(m, 1, 1).Mode.Split(" ")

        ' Mode must have a second token; "Maj" checks the root against listMaj, any other word
        ' checks it against listMin.
        If Mots(1) = "Maj" Then
            'acord
            If Harmonie.listMaj.IndexOf(Mots(0)) = -1 Then
                'Ndé hors clé
                Mots(0) = Dico_MajHorsClef(Mots(0))
                TableEventH(m, 1, 1).Mode = Join(Mots)
            End If
        Else
            If Harmonie.listMin.IndexOf(Mots(0)) = -1 Then
                'Ndé hors clé
                Mots(0) = Dico_MinHorsClef(Mots(0))
                TableEventH(m, 1, 1).Mode = Join(Mots)
            End If
        End If

        ' The chord root is respelled with the chosen alteration and the grid is refreshed from
        ' the stored value, so both stay equal.
        Mots = TableEventH(m, 1, 1).Accord.Split(" ")
        Mots(0) = TradDB(Mots(0), alteration)
        TableEventH(m, 1, 1).Accord = Join(Mots, " ")
        Grid2.Cell(2, m).Text = TradEventHLat(Trim(TableEventH(m, 1, 1).Accord))

        Mots = TableEventH(m, 1, 1).Gamme.Split(" ")
        Mots(0) = TradDB(Mots(0), alteration)
        ' Join with no delimiter uses a space, the same as the Split above.
        TableEventH(m, 1, 1).Gamme = Join(Mots)
        Grid2.Cell(LigneGammeGrid2, m).Text = TradEventHLat(Trim(TableEventH(m, 1, 1).Gamme))

    End Sub
    Private Sub GamesPRO_Click(sender As Object, e As EventArgs) Handles GammesPRO.Click
    End Sub

    Private Sub NotesViewToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NotesViewToolStripMenuItem.Click
        Call Calcul_AutoVoicingZ()
        Call CalculArp(False)
        Call Cacher_FormTransparents()
        VisuN.ShowDialog()
    End Sub

    Private Sub MIDIResetToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles MIDIResetToolStripMenuItem1.Click
        Call MIDIReset()
    End Sub

    ''' <summary>
    ''' Sends a volume control change for tracks 0 to 10, taking each level from the mixer slider
    ''' for that track.
    ''' </summary>
    Public Sub Send_AllVolumes()
        ' Nothing is sent while EnChargement is set.
        If EnChargement = True Then Exit Sub
        If Not SortieMidi(ChoixSortieMidi).IsOpen Then SortieMidi(ChoixSortieMidi).Open()
        Dim Volume, Canal As Byte
        Dim k As Integer
        For k = 0 To 10
            ' CByte throws if a slider value falls outside 0 to 255.
            Volume = CByte(Mix.PisteVolume(k).Value)
            Canal = LesPistes(k).Canal
            ' The track's stored channel is cast as is, while JouerNote2 and StoperNote2 subtract
            ' 1 from their canal argument.
            SortieMidi(ChoixSortieMidi).SendControlChange(CType(Canal, Midi.Channel), Midi.Control.Volume, Convert.ToInt32(Volume))
        Next
    End Sub

    Private Sub Form1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
    End Sub

    ''' <summary>
    ''' Sends a note-on with a one-based canal on the selected MIDI output, opening the output first
    ''' if needed, and records the note as the current played note.
    ''' </summary>
    Public Sub JouerNote2(ValeurNote As Byte, canal As Byte, Dyn As Byte
                        )
        Try
            If Not SortieMidi(ChoixSortieMidi).IsOpen Then SortieMidi(ChoixSortieMidi).Open()
            ' canal - 1 turns the caller's one-based channel into the zero-based Midi.Channel
            ' value.
            SortieMidi(ChoixSortieMidi).SendNoteOn(CType(canal - 1, Midi.Channel), CType(ValeurNote, Midi.Pitch), Convert.ToInt32(Dyn))
            NoteCourante = ValeurNote
            NoteAEtéJouée = True
        Catch excep As System.Exception
            MessageHV.PTypBouton = "OK"
            If LangueIHM = "fr" Then
                MessageHV.PTitre = "Problème de ressource MIDI"
                MessageHV.PContenuMess = "Warning : détection d'une erreur dans procédure JouerNote2" & vbCrLf & "- Message  : " & excep.Message & vbCrLf & "- Votre sortie MIDI pourrait être occupé par une autre application" & vbCrLf & "- Essayer de choisir une autre sortie MIDI"
            Else
                MessageHV.PTitre = "MIDI Resource Problem"
                MessageHV.PContenuMess = "- Warning : procedure error detection  : JouerNote2" & vbCrLf & "- Message  : " & excep.Message & vbCrLf & "- Your MIDI output may be occupied by another application." & vbCrLf & "- Try to choose another MIDI output"
            End If
            ' On failure the piano dictionary and the on-screen keyboard colours are reset before
            ' the message is shown.
            Call Init_Dicpiano()
            If Clavier.Visible = True Then Clavier.RAZ_CouleurNotes()
            ' The note state is updated the same way whether or not the send succeeded.
            NoteCourante = ValeurNote
            NoteAEtéJouée = True
            Call Cacher_FormTransparents()
            MessageHV.ShowDialog()
        End Try
    End Sub

    ''' <summary>
    ''' Sends the matching note-off, with the same one-based channel convention as JouerNote2.
    ''' </summary>
    Public Sub StoperNote2(ValeurNote As Byte, canal As Byte, Dyn As Byte
                         )
        Try
            If Not SortieMidi(ChoixSortieMidi).IsOpen Then SortieMidi(ChoixSortieMidi).Open()
            SortieMidi(ChoixSortieMidi).SendNoteOff(CType(canal - 1, Midi.Channel), CType(ValeurNote, Midi.Pitch), Convert.ToInt32(Dyn))
            NoteCourante = ValeurNote
            ' NoteAEtéJouée is set to True after a note-off as well.
            NoteAEtéJouée = True
        Catch excep As System.Exception
            MessageHV.PTitre = "Problème de ressource MIDI"
            ' This error text is French only and starts with the contents of messa.
            MessageHV.PContenuMess = messa & vbCrLf & "Détection d'une erreur dans procédure : JouerNote." & vbCrLf & "Message  : " & excep.Message
            MessageHV.PTypBouton = "OK"
            Call Cacher_FormTransparents()
            MessageHV.ShowDialog()
        End Try
    End Sub

    Private Sub Button19_Click_1(sender As Object, e As EventArgs)
        Dim i As Integer
        Dim M As Integer
        Dim L As New List(Of Integer)
        ' 24 * 32 = 768, so the loop tests 769 values of i.
        M = 24 * 32

        For i = 0 To M
            If IsMultiple(i, 8) = True Then L.Add(i)
        Next

    End Sub


    Private Sub RadioButton4_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton4.CheckedChanged
        ' RadioButton4 sets Accent1_3 and RadioButton3 clears it.
        Me.Accent1_3 = True
    End Sub

    Private Sub RadioButton3_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton3.CheckedChanged
        Me.Accent1_3 = False
    End Sub


    ''' <summary>
    ''' Switches between two layouts: a narrow grid with SplitContainer2's second panel, and a wide
    ''' grid with Panel2.
    ''' </summary>
    Private Sub Button19_Click_2(sender As Object, e As EventArgs) Handles Button19.Click
        ' Only a distance of exactly 578, the minimum kept by SplitContainer7_SplitterMoved,
        ' counts as the narrow layout; any other width is collapsed back to it.
        If SplitContainer7.SplitterDistance = 578 Then
            SplitContainer7.SplitterDistance = 810
            SplitContainer2.SplitterDistance = 750
            Me.SplitContainer2.Panel2.Visible = False
            Me.Panel2.Visible = True
        Else
            SplitContainer7.SplitterDistance = 578
            SplitContainer2.SplitterDistance = 545
            Me.SplitContainer2.Panel2.Visible = True
            Me.Panel2.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Finds the scales that fit the selected chords, lets the user pick one, and writes it to
    ''' every non-empty selected column.
    ''' </summary>
    Private Sub Button25_Click(sender As Object, e As EventArgs) Handles Button25.Click
        Dim ColDébut, ColFin As Integer
        Dim col As Integer
        Dim TitreMess As String
        Dim TexteMess
        Dim Sortie As String = ""
        Dim AccSelect As String = ""
        ' Space-separated scale names passed to ApparteanceG as the candidates.
        Dim ListGam As String = "Maj MinH MinM PentaMin Blues Blues2 Hongrois1 Hongrois2 Oriental Arabe"

        ColDébut = Grid2.Selection.FirstCol
        ColFin = Grid2.Selection.LastCol

        '_________ Marqueur SELECT_____________________
        TMarqueur.Visible = False
        ' Both markers are hidden even when the selection is not by column and nothing else
        ' happens.
        TMarqueur2.Visible = False
        '_______________________________________________


        If Grid2.SelectionMode = SelectionModeEnum.ByColumn Then
            ' The rest runs only in column selection mode.
            For col = ColDébut To ColFin
                AccSelect = Trim(Grid2.Cell(2, col).Text)
                If AccSelect <> "" Then
                    Dim ListN() As String
                    Dim Nd As String
                    ' Split() with no argument splits on whitespace, so ListN(0) is the root and
                    ' ListN(1), if present, is the next token.
                    ListN = AccSelect.Split()
                    Nd = TradD(ListN(0))
                    If UBound(ListN) > 0 Then
                        'mode + état
                        Nd = Nd + " " + ListN(1)
                    End If
                    ' Each chord adds its converted root, its second token if any, and a dash; two
                    ' chords give a string such as "root1 word-root2-".
                    Sortie = Sortie + Trim(Nd) + "-"
                End If
            Next

            If Trim(Sortie) <> "" Then
                ' The trailing dash is dropped before the search.
                Sortie = Sortie.Substring(0, Sortie.Length - 1)
                Dim Rch As New RechercheG_v2()
                ' ListGammesJouables is filled before ChoixGamme is shown.
                ListGammesJouables = Rch.ApparteanceG(Sortie, ListGam)
                AccSelect = ""
                ChoixGamme.ShowDialog()
                If ChoixGamme.retour <> "" Then 'hormis si clic sur annuler
                    AccSelect = Trim(ChoixGamme.ComboBox1.Text)
                End If

                If Trim(AccSelect) <> "" Then
                    ' The undo snapshot is taken only after a scale has been chosen, so cancelling
                    ' leaves the undo history unchanged.
                    Call SAUV_Annuler(ColDébut, ColFin)

                    For col = ColDébut To ColFin
                        If Trim(Grid2.Cell(2, col).Text) <> "" Then
                            Grid2.Cell(LigneGammeGrid2, col).Text = TradEventHLat(Trim(AccSelect))
                            TableEventH(col, 1, 1).Gamme = Trim(AccSelect)
                        End If
                    Next

                    AccSelect = Trim(Det_ListGam)
                    ' All five rolls are refreshed here, whether or not PIANOROLLChargé marks them
                    ' as loaded.
                    For col = 0 To 4
                        listPIANOROLL(col).PListGam = AccSelect
                        listPIANOROLL(col).F1_Refresh()
                        listPIANOROLL(col).Maj_CalquesMIDI()
                    Next
                End If

            Else
                If LangueIHM = "fr" Then
                    TexteMess = "Veuillez sélectionner au moins un accord"
                    TitreMess = "Information"
                Else
                    TexteMess = "Please, select at least one chord"
                    TitreMess = "Information"
                End If
                Call Cacher_FormTransparents()
                ' The dialog result is stored in col only after the loop no longer needs it.
                col = MessageBox.Show(TexteMess, TitreMess, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If

    End Sub

    Private Sub Grid2_Load(sender As Object, e As EventArgs)

    End Sub

    Private Sub SplitContainer7_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitContainer7.SplitterMoved
        ' 578 is the minimum width; below it the splitter snaps back, the grid is fixed at 577 and
        ' Panel2 is hidden.
        If SplitContainer7.SplitterDistance < 578 Then
            SplitContainer7.SplitterDistance = 578
            Grid2.Width = 577
            Me.Panel2.Visible = False
        Else
            Grid2.Width = SplitContainer7.SplitterDistance
            Me.Panel2.Visible = True
        End If
    End Sub

    Private Sub TMarqueur2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TMarqueur2.KeyPress
        Dim a As Char
        a = e.KeyChar
        ' Enter (character 13) commits the marker text and moves focus back to the form.
        If a = Chr(13) Then
            EcritureMarqueur2()
            Me.Focus()
        End If
    End Sub

    Private Sub OctaveEcoute_KeyDown(sender As Object, e As KeyEventArgs) Handles OctaveEcoute.KeyDown
        ' SuppressKeyPress discards every key in these controls, so their values change only
        ' through the mouse.
        e.SuppressKeyPress = True
    End Sub

    Private Sub CanalEcoute_KeyDown(sender As Object, e As KeyEventArgs) Handles CanalEcoute.KeyDown
        e.SuppressKeyPress = True
    End Sub

    Private Sub VéloEcoute_KeyDown(sender As Object, e As KeyEventArgs) Handles VéloEcoute.KeyDown
        e.SuppressKeyPress = True
    End Sub

    Private Sub ComboCopy1_KeyDown(sender As Object, e As KeyEventArgs) Handles ComboCopy1.KeyDown
        e.SuppressKeyPress = True
    End Sub

    Private Sub ComboCopy2_KeyDown(sender As Object, e As KeyEventArgs) Handles ComboCopy2.KeyDown
        e.SuppressKeyPress = True
    End Sub

    Private Sub ComboBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles ComboBox1.KeyDown
        e.SuppressKeyPress = True
    End Sub

    Private Sub ComboBox2_KeyDown(sender As Object, e As KeyEventArgs) Handles ComboBox2.KeyDown
        e.SuppressKeyPress = True
    End Sub

    Private Sub ComboBox23_KeyDown(sender As Object, e As KeyEventArgs) Handles ComboBox23.KeyDown
        e.SuppressKeyPress = True
    End Sub

    Private Sub ComboBox3_KeyDown(sender As Object, e As KeyEventArgs)
        e.SuppressKeyPress = True
    End Sub

    Private Sub ComboBox4_KeyDown(sender As Object, e As KeyEventArgs)
        e.SuppressKeyPress = True
    End Sub

    Private Sub ComboBox6_KeyDown(sender As Object, e As KeyEventArgs)
        e.SuppressKeyPress = True
    End Sub

    Private Sub NoteRacineZ_KeyDown(sender As Object, e As KeyEventArgs)
        e.SuppressKeyPress = True
    End Sub

    Private Sub ComboOctaveDown_KeyDown(sender As Object, e As KeyEventArgs)
        e.SuppressKeyPress = True
    End Sub

    Private Sub ClavierToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Clavier.Show()
    End Sub

    Private Sub QuickBluesToolStripMenuItem_Click(sender As Object, e As EventArgs)
        QuickBlues.ShowDialog()
        ' Copies the dialog's selection by index, so both combo boxes must list their items in the
        ' same order.
        ComboBox1.SelectedIndex = QuickBlues.ComboBox1.SelectedIndex
    End Sub

    Private Sub MappingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MappingToolStripMenuItem.Click
        Call Cacher_FormTransparents()
        Mapping.ShowDialog()
    End Sub

    Private Sub OctaveToolStripMenuItem1_Click(sender As Object, e As EventArgs)
        Call Ouverture_PianoRoll2(0)
    End Sub

    Private Sub EtendreToolStripMenuItem1_Click(sender As Object, e As EventArgs)
        Call Ouverture_PianoRoll2(1)
    End Sub

    ''' <summary>
    ''' Moves a piano-roll form between a floating top-level window and a borderless child filling
    ''' tab page NPRoll + 1 of TabControl4; the current Dock value decides the direction.
    ''' </summary>
    Public Sub PianoRoll_Docking(NPRoll As Integer)
        If listPIANOROLL(NPRoll).F1.Dock = DockStyle.Fill Then
            listPIANOROLL(NPRoll).F1.FormBorderStyle = FormBorderStyle.Sizable
            listPIANOROLL(NPRoll).F1.TopMost = True
            listPIANOROLL(NPRoll).F1.Dock = DockStyle.None
            ' Tab page index is the roll number plus one.
            TabControl4.TabPages.Item(NPRoll + 1).Controls.Remove(listPIANOROLL(NPRoll).F1)
            Dim pointEMP As New Point
            pointEMP.X = Me.Location.X
            ' The floating window appears at the main form's left edge, 50 pixels below its top.
            pointEMP.Y = Me.Location.Y + 50
            listPIANOROLL(NPRoll).F1.Location = pointEMP
            listPIANOROLL(NPRoll).F1.StartPosition = FormStartPosition.Manual
            listPIANOROLL(NPRoll).F1.TopLevel = True
            listPIANOROLL(NPRoll).F1.MainMenuStrip.Visible = True
        Else
            listPIANOROLL(NPRoll).F1.FormBorderStyle = FormBorderStyle.None
            listPIANOROLL(NPRoll).F1.TopMost = False
            ' TopLevel must be False before the form is added to the tab page, because Windows
            ' Forms refuses to add a top-level form as a child control.
            listPIANOROLL(NPRoll).F1.TopLevel = False
            TabControl4.TabPages.Item(NPRoll + 1).Controls.Add(listPIANOROLL(NPRoll).F1)
            listPIANOROLL(NPRoll).F1.Dock = DockStyle.Fill
            ' The roll's own menu is hidden while docked and shown again when floating.
            listPIANOROLL(NPRoll).F1.MainMenuStrip.Visible = False

        End If
    End Sub

    Private Sub Grid2_Click(Sender As Object, e As EventArgs) Handles Grid2.Click
    End Sub

    Private Sub ToolStripMenuItem13_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem13.Click
        Call ExportCalqueMIDI()

    End Sub

    ''' <summary>
    ''' Writes the MIDI layers to a file in the temporary folder, then copies it to the path held in
    ''' FichierCalques.
    ''' </summary>
    Public Sub ExportCalqueMIDI()
        Dim Smess As String
        Try
            ' Nothing is exported unless Det_NomCalquesMIDI returns True.
            If Det_NomCalquesMIDI() = True Then

                Call Cacher_FormTransparents()
                Smess = CréationFichierTexteCalquesMIDI("FichierCalquesMIDI")
                Call Création_MidiFile(Smess, 2)  'pas de copy dans le répertoire mais ecrit direct dans variable FichierCalques

                ' This is the temporary file that Création_MidiFile produced.
                Smess = Création_CTemp() + "\FichierCalquesMIDI.mid"
                ' The old file is deleted first because My.Computer.FileSystem.CopyFile without an
                ' overwrite flag fails when the target exists.
                If My.Computer.FileSystem.FileExists(FichierCalques) Then
                    My.Computer.FileSystem.DeleteFile(FichierCalques)
                End If
                My.Computer.FileSystem.CopyFile(Smess, FichierCalques)
            End If
        Catch ex As System.Exception
            ' An exception stops the export, and its text is shown.
            Smess = ex.Message
            MessageHV.PContenuMess = Smess
            MessageHV.PTypBouton = "OK"
            Cacher_FormTransparents()
            MessageHV.ShowDialog()
        End Try
    End Sub
End Class
