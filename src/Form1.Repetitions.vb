' Handles the chord grid Grid2, in which each column is one time slot. A nonblank cell in row 2
' marks a chord, row 0 holds the column label, the last row holds the chord root, and row
' LigneRépetGrid2 holds repetition counts that are mirrored in Harmonie.TableEventH(column, 1, 1).
' The + and - keys move the selected roots one step through TRacine2 and audition the chord
' through JouerAcc and then JouerAccord123, which sends MIDI note-on messages. The flag
' AccordAEtéJoué blocks further playback once a chord has sounded. The Maj_Répétition routines
' count how many columns each chord spans, and the Récup_ properties build comma-separated lists
' from the column in Début onward.
Imports System.ComponentModel
Imports FlexCell
Imports Midi

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shifts every nonblank root in the selected columns up (+) or down (-) by one entry of
    ''' TRacine2, keeping the grid cell and the Harmonie event in step.
    ''' </summary>
    Private Sub Grid2_KeyDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Grid2.KeyDown
        Dim Bloqué As Boolean = False
        Dim maxLigne As Integer = Grid2.Rows
        Dim TNotes As String
        Dim position As Object
        Dim NInt, nacc, ReqRacine2, LigRacine2, ColRacine2, Racine As Integer
        Dim decole As Integer
        Dim NumAcc As Object

        TNotes = CInt(e.KeyData)

        NInt = Grid2.Selection.FirstCol
        ReqRacine2 = Grid2.Selection.LastCol
        ColRacine2 = 1
        decole = 1
        ' The keys act only while OK_KeyDown is True. The flag is cleared at the end of this
        ' block, so it must be set again before another shift is accepted.
        If (e.KeyCode = Keys.Add Or e.KeyCode = Keys.Subtract) And OK_KeyDown Then
            nacc = Grid2.ActiveCell.Row
            NumAcc = Grid2.ActiveCell.Col

            ' Redraw stays off while several cells change, then is turned back on and refreshed at
            ' the end of the block.
            Grid2.AutoRedraw = False

            DéVérouillerGrid2()
            ' position first holds the CellDyn_Racines list, for example "4,3 4,5". Inside the
            ' second loop it is reused for the "col.1.1" event key.
            position = CellDyn_Racines()

            If Trim(position) <> "" Then
                Dim Cellules As Object
                Dim LigCol As Object


                Cellules = Split(position, " ")

                ' This first pass only checks bounds. If one root is already at the top (plus) or
                ' the bottom (minus), Bloqué stops the whole shift, so the chords keep their spacing.
                For i As Integer = 0 To UBound(Cellules)
                    LigCol = Split(Cellules(i), ",")

                    nacc = Convert.ToInt16(LigCol(0))
                    NumAcc = Convert.ToInt16(LigCol(1))
                    Racine = TRacine2.IndexOf(Trim(Grid2.Cell(nacc, NumAcc).Text))
                    If Racine >= TRacine2.Count - 1 And e.KeyCode = Keys.Add Then
                        Bloqué = True
                        Exit For
                    Else
                        ' A root missing from TRacine2 gives IndexOf -1, which also blocks a
                        ' downward shift.
                        If Racine <= 0 And e.KeyCode = Keys.Subtract Then
                            Bloqué = True
                            Exit For
                        End If
                    End If

                Next

                If Not Bloqué Then
                    For i As Integer = 0 To UBound(Cellules)
                        LigCol = Split(Cellules(i), ",")

                        nacc = Convert.ToInt16(LigCol(0))
                        NumAcc = Convert.ToInt16(LigCol(1))
                        TNotes = Trim(Grid2.Cell(nacc, NumAcc).Text)
                        ' The grid column is the first index into TableEventH. A root in column 4
                        ' gives "4.1.1", which addresses TableEventH(4,1,1).
                        position = Trim(NumAcc.ToString & ".1.1")
                        Dim p = position.Split(".")

                        LigRacine2 = Convert.ToInt16(p(0))
                        ColRacine2 = Convert.ToInt16(p(1))
                        decole = Convert.ToInt16(p(2))


                        If e.KeyCode = Keys.Add Then
                            Racine = TRacine2.IndexOf(TNotes)
                            Racine += 1
                            ' This repeats the first-pass bound check, so the index can never step
                            ' past the last entry of TRacine2.
                            If Not Racine > TRacine2.Count - 1 Then
                                Grid2.Cell(nacc, NumAcc).Text = TRacine2(Racine)
                                Harmonie.TableEventH(LigRacine2, ColRacine2, decole).Racine = Trim(TRacine2(Racine))
                                ' JouerAccord123 sets AccordAEtéJoué once a chord sounds, and
                                ' nothing in this loop clears it. So within one key press only the
                                ' first shifted chord can be heard.
                                JouerAcc(position)
                            End If
                        Else
                            If e.KeyCode = Keys.Subtract Then
                                Racine = TRacine2.IndexOf(Trim(Grid2.Cell(nacc, NumAcc).Text))
                                Racine -= 1
                                If Not Racine < 0 Then
                                    Grid2.Cell(nacc, NumAcc).Text = TRacine2(Racine)
                                    Harmonie.TableEventH(LigRacine2, ColRacine2, decole).Racine = Trim(TRacine2(Racine))
                                    JouerAcc(position)
                                End If
                            End If
                        End If
                    Next
                End If
            End If
            ' These resets run even when Bloqué stopped the shift or no root was found, so the
            ' grid always ends locked and redrawn.
            OK_KeyDown = False
            VérouillerGrid2()
            Grid2.AutoRedraw = True
            Grid2.Refresh()

        End If
    End Sub

    ''' <summary>
    ''' Plays nothing when no MIDI output is listed, while EnChargement is set, or when a chord has
    ''' already been played.
    ''' </summary>
    Sub JouerAcc(ByVal Position As String)
        If ComboMidiOut.Items.Count > 0 Then
            If Not EnChargement Then
                If Not AccordAEtéJoué Then
                    Dim tCaract As Object
                    Dim PosInt() As String
                    Dim ligem, colem, deco As Integer

                    PosInt = Split(Trim(Position), ".")
                    ligem = Val(PosInt(0))
                    colem = Val(PosInt(1))
                    deco = Val(PosInt(2))
                    ' The first space-separated word of the event's Tonalité goes through Det_Clef
                    ' and becomes Harmonie.Clef. JouerAccord123 restores Clef to its value on
                    ' entry, so the key set here stays in place afterwards.
                    tCaract = Harmonie.TableEventH(ligem, colem, deco).Tonalité

                    PosInt = Split(tCaract, " ")

                    Harmonie.Clef = Harmonie.Det_Clef(PosInt(0))

                    JouerAccord123(Trim(Position))
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sounds the voiced notes of the event at "lig.col.deco" on the chosen MIDI output. It records
    ''' them in AccordJouerPiano and marks the chord as played.
    ''' </summary>
    Sub JouerAccord123(ByVal Position As String)
        Try
            Dim mautst As Boolean
            Dim tCaract As String
            Dim Carctliste() As String
            Dim cMauto As String
            Dim PosInt() As String
            Dim ligem, colem, deco As Integer
            Dim LN, numtstr As Integer

            Dim Nnacc As String
            Dim réacN As String
            Dim cl As String
            cl = Trim(Harmonie.Clef)
            mautst = AccordAEtéJoué

            ' Once a chord has been played, an empty position returns at once. A non-empty one
            ' falls through the next test, only restores Clef and plays nothing.
            If mautst = True Then
                If Trim(Position) = "" Then
                    Exit Sub
                End If
            End If

            If Not AccordAEtéJoué And Not Trim(Position) = "" Then
                PosInt = Split(Trim(Position), ".")
                ligem = Val(PosInt(0))
                colem = Val(PosInt(1))
                deco = Val(PosInt(2))

                tCaract = Harmonie.TableEventH(ligem, colem, deco).Tonalité

                Carctliste = Split(tCaract, " ")

                Harmonie.Clef = Harmonie.Det_Clef(Carctliste(0))
                ' The voicing is recomputed under the event's own key before TableNotesAccordsZ is
                ' read, so the notes match that key.
                Calcul_AutoVoicingZ()

                ' An event whose Ligne is -1 sounds nothing and leaves AccordAEtéJoué False.
                If Harmonie.TableEventH(ligem, colem, deco).Ligne <> -1 Then

                    PosInt = Split(Harmonie.Det_NotesAccord(Harmonie.TableEventH(ligem, colem, deco).Accord), "-")

                    Nnacc = Trim(PosInt(0))

                    Nnacc = Harmonie.Trad_ListeNotesEnD(Trim(Nnacc), "-")

                    '** fin trad.**********************************************

                    cMauto = Harmonie.TableNotesAccordsZ(ligem, colem, deco)


                    Carctliste = Split(cMauto, " ")

                    ' The output port is opened on first use and left open for later calls.
                    If Not SortieMidi(ChoixSortieMidi).IsOpen Then
                        SortieMidi(ChoixSortieMidi).Open()
                    End If

                    ' The piano list is cleared first, so afterwards AccordJouerPiano.Notes holds
                    ' exactly the note numbers of this chord.
                    AccordJouerPiano.Raz_NotesJouéesPiano()
                    Dim tstmm As Object
                    Dim Nnotessansoctave As String

                    tstmm = ""
                    Nnotessansoctave = ""
                    Num_octave = -1
                    For il As Integer = 0 To UBound(Carctliste)
                        ' The note's position in ListNotesd is sent directly as the MIDI note
                        ' number.
                        numtstr = Harmonie.ListNotesd.IndexOf(Trim(Carctliste(il)))

                        ' The last character of each note token is read as its octave digit. A
                        ' token ending in 4 gives LN = 4.
                        LN = Val(Strings.Right(Carctliste(il), 1))

                        ' Num_octave starts at -1, so after the loop it holds the highest octave
                        ' digit among the chord's notes.
                        If LN > Num_octave Then
                            Num_octave = LN
                        End If

                        ' The channel box is 1-based and MIDI channels are 0-based, so a text of
                        ' "1" sends on channel 0. The velocity comes from VéloEcoute.
                        SortieMidi(ChoixSortieMidi).SendNoteOn(System.Convert.ToByte(CanalEcoute.Text) - 1, numtstr, System.Convert.ToInt32(VéloEcoute.Value))
                        AccordJouerPiano.Notes.Add(numtstr)
                        Nnotessansoctave = Det_NoteSansOctave(Trim(Carctliste(il)))

                    Next

                    AccordAEtéJoué = True
                End If
            End If
            ' Restoring Clef undoes the per-event key change made above, even when nothing was
            ' played.
            Harmonie.Clef = cl
        Catch Ex1 As System.Exception
            ' Any exception raised during playback shows this dialog, and End then terminates the
            ' whole application.
            messa = "Problème de ressource MIDI"
            MessageHV.PContenuMess = (messa & vbCrLf & "Détection d'une erreur dans procédure : JouerAccord123." & vbCrLf & "Message  : " & Ex1.Message)
            MessageHV.PTypBouton = "OK"
            MessageHV.ShowDialog()
            End
        End Try
    End Sub
    ''' <summary>
    ''' Builds a space-separated list of "row,col" pairs for the nonblank cells of the last grid row
    ''' within the selected columns. With 5 rows and columns 3 to 5 selected, where column 4 is
    ''' empty, the result is "4,3 4,5". If no cell qualifies, the result is an empty string.
    ''' </summary>
    Public Function CellDyn_Racines() As String
        Dim i As Integer
        Dim chaine As String
        Dim lig As Integer
        chaine = ""

        CellDyn_Racines = chaine

        lig = Grid2.Rows - 1
        For i = Grid2.Selection.FirstCol To Grid2.Selection.LastCol

            If Trim(Grid2.Cell(lig, i).Text) <> "" Then
                chaine = chaine + Convert.ToString(lig) + "," + Convert.ToString(i) + " "

            End If
        Next
        CellDyn_Racines = Trim(chaine)

    End Function
    Private Sub Grid2_Scroll(sender As Object, e As EventArgs) Handles Grid2.Scroll
        ' The marker is hidden on scroll because its position no longer matches the grid.
        TMarqueur.Visible = False
    End Sub
    ''' <summary>
    ''' Returns the note numbers (indexes in ListNotesd) of the voiced chord at the Position stored
    ''' for line Ligne, separated by single spaces.
    ''' </summary>
    Private Function ListeNuméroNoteAccG4(ByVal Ligne As Integer) As String
        Dim chaine, tstr() As String
        Dim Nnacc As String
        Dim ligem, colem, deco, Nnot As Integer

        chaine = LCaractLigne(Ligne).Position
        tstr = Split(Trim(chaine), ".")


        ligem = Val(tstr(0))
        colem = Val(tstr(1))
        deco = Val(tstr(2))

        ' The note table is switched to sharps before voicing, so the note names can be looked up
        ' in ListNotesd.
        Harmonie.Maj_TabNotes_Minus("#")
        Calcul_AutoVoicingZ()

        Nnacc = Harmonie.TableNotesAccordsZ(ligem, colem, deco)

        tstr = Split(Nnacc, " ")

        Nnacc = ""

        For id As Integer = 0 To UBound(tstr)
            Nnot = Harmonie.ListNotesd.IndexOf(Trim(tstr(id)))
            ' Str puts a leading space before a non-negative number, and that space is the
            ' separator. "" + " 60" trims to "60", then "60" + " 64" gives "60 64".
            Nnacc = Trim(Nnacc + Str(Nnot) + " ")

        Next

        ListeNuméroNoteAccG4 = Trim(Nnacc)
    End Function

    ''' <summary>
    ''' Releases only the scale slots that are nonzero, then zeroes them so they are not released
    ''' twice.
    ''' </summary>
    Private Sub EnvNotesOffGamme()
        For i As Integer = 0 To UBound(tbl_NotesOffG)
            If tbl_NotesOffG(i) Then
                CouperNote2(tbl_NotesOffG(i))
                tbl_NotesOffG(i) = 0
            End If
        Next
    End Sub

    ''' <summary>
    ''' Unlike the scale version, this visits every chord slot whether or not it is zero.
    ''' </summary>
    Private Sub EnvNotesOffAccord()
        For i As Integer = 0 To UBound(tbl_NotesOffA)
            CouperNote2(tbl_NotesOffA(i))
            tbl_NotesOffA(i) = 0
        Next
    End Sub

    ''' <summary>
    ''' Each off array is sized to match its note list and zeroed, so no old entries are left.
    ''' </summary>
    Private Sub Button34_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs)

        ' The chord list and the scale list are both given as space-separated note numbers, and
        ' each off array is sized to match its list.
        EnvAccord = True
        NotesAJouer = "60 64 67"
        tbl_NotesOnA = Split(NotesAJouer, " ")
        ReDim Preserve tbl_NotesOffA(UBound(tbl_NotesOnA))
        For i As Integer = 0 To UBound(tbl_NotesOffA)
            tbl_NotesOffA(i) = 0
        Next

        EnvGamme = True
        NotesAJouer = "60 62 64 65 67"
        tbl_NotesOnG = Split(NotesAJouer, " ")
        ReDim Preserve tbl_NotesOffG(UBound(tbl_NotesOnG))
        For i As Integer = 0 To UBound(tbl_NotesOffG)
            tbl_NotesOffG(i) = 0
        Next
        ' Cancellation must be allowed before the worker starts. RunWorkerAsync throws
        ' InvalidOperationException if BGW is already running.
        BGW.WorkerSupportsCancellation = True

        BGW.RunWorkerAsync()

    End Sub

    ''' <summary>
    ''' Opens the chosen MIDI output when it is closed.
    ''' </summary>
    Public Sub CouperNote2(ByVal n As Byte)
        If Not SortieMidi(ChoixSortieMidi).IsOpen Then
            SortieMidi(ChoixSortieMidi).Open()
        End If
    End Sub
    ''' <summary>
    ''' Point is a structure, so the fields of the return value are set directly. The result is (5,
    ''' 9); Init_PP gives (5, 15).
    ''' </summary>
    Public Function Init_P() As Point
        Dim P As New Point
        Init_P.X = 5
        Init_P.Y = 9
    End Function
    Public Function Init_PP() As Point
        Dim P As New Point
        Init_PP.X = 5
        Init_PP.Y = 15
    End Function
    ''' <summary>
    ''' Scans row 2 leftwards from column NbMesuresGrid2 and returns the first column holding a
    ''' chord.
    ''' </summary>
    Public Function Det_NumDerAccord() As Integer
        Dim termi As Integer
        Dim tst As String

        termi = NbMesuresGrid2
        Grid2.Refresh()


        Det_NumDerAccord = 1
        tst = Trim(Grid2.Cell(2, termi).Text)

        ' If no chord is found, termi reaches 0, column 0 is read, and the loop stops, so 0 is
        ' returned rather than the initial 1.
        While tst = "" And termi >= 1
            termi -= 1
            tst = Trim(Grid2.Cell(2, termi).Text)

        End While
        Det_NumDerAccord = termi

    End Function
    ''' <summary>
    ''' Same scan as Det_NumDerAccord, but it returns -1 when no column from 1 upward holds a chord.
    ''' </summary>
    Public Function Det_NumDerAccord2() As Integer
        Dim termi As Integer
        Dim tst As String
        Dim sw As New Stopwatch
        Dim tsp As TimeSpan
        sw.Start()
        Grid2.Refresh()

        termi = NbMesuresGrid2
        Det_NumDerAccord2 = -1
        tst = Trim(Grid2.Cell(2, termi).Text)

        While tst = "" And termi >= 1
            termi -= 1
            tst = Trim(Grid2.Cell(2, termi).Text)
        End While
        If termi >= 1 Then
            Det_NumDerAccord2 = termi

        End If
        sw.Stop()

        tsp = sw.Elapsed


    End Function

    ''' <summary>
    ''' Returns the repetition count stored under the last chord, or 1 when the grid has no chord.
    ''' </summary>
    Public Function Det_NumDerRépet() As Integer
        Dim termi As Integer
        Dim tst As String

        termi = NbMesuresGrid2

        Det_NumDerRépet = 1
        tst = Trim(Grid2.Cell(2, termi).Text)

        While tst = "" And termi >= 1
            termi -= 1
            tst = Trim(Grid2.Cell(2, termi).Text)
        End While
        If termi >= 1 Then
            ' Convert.ToInt16 throws on a blank or non-numeric cell, so the last chord must
            ' already have a numeric count.
            Det_NumDerRépet = Convert.ToInt16(Grid2.Cell(LigneRépetGrid2, termi).Text)

        End If

    End Function

    ''' <summary>
    ''' Recomputes the repetition row from the chord positions, where each chord's count is the
    ''' number of columns up to the next chord.
    ''' </summary>
    Public Sub Maj_Répétition2(ByVal DerColSel As Integer)
        Dim mondernaccord As Integer
        Dim r As Integer
        Dim col, nbrepet As Integer

        mondernaccord = Det_NumDerAccord2()

        If mondernaccord = -1 Then
            Exit Sub
        End If

        ' When the last chord already has a count, it is excluded from the recount by the
        ' decrement below. If the selection reaches beyond it, columns from that chord to 59 are
        ' first reset to 1.
        If Not Trim(Grid2.Cell(LigneRépetGrid2, mondernaccord).Text) = "" Then
            If mondernaccord < DerColSel Then
                For r = mondernaccord To 59
                    Grid2.Cell(LigneRépetGrid2, r).Text = "1"

                    Harmonie.TableEventH(r, 1, 1).Répet = "1"
                Next

            End If
            mondernaccord -= 1
        End If
        ' With chords in columns 1 and 4, column 1 counts columns 2, 3 and then stops at 4, giving
        ' 3. Columns without a chord are left blank here.
        For r = 1 To mondernaccord
            Grid2.Cell(LigneRépetGrid2, r).Text = ""

            If Not Trim(Grid2.Cell(2, r).Text) = "" Then

                col = r + 1
                nbrepet = 1

                While Trim(Grid2.Cell(2, col).Text) = "" And col <= mondernaccord
                    col += 1
                    nbrepet = nbrepet + 1
                End While
                Grid2.Cell(LigneRépetGrid2, r).Text = Convert.ToString(nbrepet)

                Harmonie.TableEventH(r, 1, 1).Répet = Convert.ToByte(nbrepet)

                Grid2.Refresh()


            End If

        Next r
        ' The count saved in ReptAncienDerAcc is put back when the previous last chord is still
        ' the last one. Only the grid is updated here.
        If ColAncienDerAcc = Det_NumDerAccord() Then
            Grid2.Cell(LigneRépetGrid2, ColAncienDerAcc).Text = Trim(ReptAncienDerAcc)
        End If
    End Sub

    ''' <summary>
    ''' Like Maj_Répétition2, but every column up to the last chord is recounted, including that
    ''' chord itself, which gets 1, and chordless columns are set to "1".
    ''' </summary>
    Public Sub Maj_Répétition()
        Dim mondernaccord As Integer
        Dim r As Integer
        Dim col, nbrepet As Integer

        mondernaccord = Det_NumDerAccord()

        For r = 1 To mondernaccord
            Grid2.Cell(LigneRépetGrid2, r).Text = ""
            If Not Trim(Grid2.Cell(2, r).Text) = "" Then

                col = r + 1
                nbrepet = 1

                While Trim(Grid2.Cell(2, col).Text) = "" And col <= mondernaccord
                    col += 1
                    nbrepet += 1
                End While
                Grid2.Cell(LigneRépetGrid2, r).Text = Convert.ToString(nbrepet)
                Harmonie.TableEventH(r, 1, 1).Répet = Convert.ToByte(nbrepet)

                Grid2.Refresh()


            Else
                Grid2.Cell(LigneRépetGrid2, r).Text = "1"
                Harmonie.TableEventH(r, 1, 1).Répet = 1
            End If
        Next r
        ' Unlike Maj_Répétition2, this also writes the saved count into the event table.
        If ColAncienDerAcc = Det_NumDerAccord() Then
            Grid2.Cell(LigneRépetGrid2, ColAncienDerAcc).Text = Trim(ReptAncienDerAcc)
            Harmonie.TableEventH(ColAncienDerAcc, 1, 1).Répet = Trim(ReptAncienDerAcc)
        End If

    End Sub
    ''' <summary>
    ''' Lists the row-2 chord texts from the column in Début up to NbMesuresGrid2, joined with
    ''' commas.
    ''' </summary>
    Public ReadOnly Property Récup_Acc As String
        Get
            Dim chaine As String
            Dim tstr(), tchaine As String
            Dim termi As Integer
            Dim NumCol As Integer
            Dim LigParDeb As Integer
            Dim AccPréced As Integer
            NumCol = 0
            chaine = ""

            LigParDeb = Convert.ToInt32(Début.Value)

            ReDim Preserve tstr(0)
            termi = LigParDeb

            ' When Début falls between chords, the chord still sounding there, found by
            ' Det_AccordPréced, comes first. The scan then resumes at the column Det_AccordSuiv
            ' returns, so with chords "C" at 1 and "G" at 5 and Début at 3, the list starts "C,G"
            ' if that column is 5.
            If Trim(Grid2.Cell(2, termi).Text) = "" Then
                AccPréced = Det_AccordPréced(Convert.ToInt32(Début.Value))
                tstr(0) = Trim(Grid2.Cell(2, AccPréced).Text)
                LigParDeb = Det_AccordSuiv(Convert.ToInt32(Début.Value))
                NumCol += 1
            End If
            For r As Integer = LigParDeb To NbMesuresGrid2

                tchaine = Trim(Grid2.Cell(2, r).Text)

                If Not tchaine = "" Then
                    If NumCol > UBound(tstr) Then
                        ' The array grows one slot at a time. Preserve keeps the entries already
                        ' collected.
                        ReDim Preserve tstr(NumCol)

                    End If
                    tstr(NumCol) = Trim(Grid2.Cell(2, r).Text)
                    NumCol += 1
                End If
            Next
            chaine = Join(tstr, ",")

            Récup_Acc = chaine

        End Get
    End Property

    ''' <summary>
    ''' Same start rule as Récup_Acc, but it returns the row-0 labels of the chord columns and stops
    ''' at the last chord instead of NbMesuresGrid2.
    ''' </summary>
    Public ReadOnly Property Récup_NumAcc As String
        Get
            Dim chaine As String
            Dim tstr(), tchaine As String

            Dim NumCol As Integer
            Dim LigParDeb As Integer
            Dim AccPréced As Integer
            Dim derAccord As Integer
            NumCol = 0
            chaine = String.Empty

            LigParDeb = Convert.ToInt32(Début.Value)

            ReDim Preserve tstr(0)

            If Trim(Grid2.Cell(2, LigParDeb).Text) = "" Then
                AccPréced = Det_AccordPréced(Convert.ToInt32(Début.Value))
                tstr(0) = Trim(Grid2.Cell(0, AccPréced).Text)
                LigParDeb = Det_AccordSuiv(Convert.ToInt32(Début.Value))
                NumCol += 1
            End If
            derAccord = Det_NumDerAccord()

            For r As Integer = LigParDeb To derAccord

                tchaine = Trim(Grid2.Cell(2, r).Text)

                If Not tchaine = "" Then
                    If NumCol > UBound(tstr) Then
                        ReDim Preserve tstr(NumCol)

                    End If
                    tstr(NumCol) = Trim(Grid2.Cell(0, r).Text)
                    NumCol += 1
                End If
            Next
            chaine = Join(tstr, ",")

            Récup_NumAcc = chaine

        End Get
    End Property

    ''' <summary>
    ''' Row-0 labels of every chord column from column 1 to the last chord, with no start-column
    ''' adjustment.
    ''' </summary>
    Public ReadOnly Property Récup_AllNumAcc As String
        Get
            Dim chaine As String
            Dim tstr(), tchaine As String
            Dim NumCol As Integer
            Dim LigParDeb As Integer
            Dim derAccord As Integer
            NumCol = 0
            chaine = String.Empty
            LigParDeb = 1
            ReDim Preserve tstr(0)

            derAccord = Det_NumDerAccord()

            For r As Integer = LigParDeb To derAccord

                tchaine = Trim(Grid2.Cell(2, r).Text)

                If Not tchaine = "" Then
                    If NumCol > UBound(tstr) Then
                        ReDim Preserve tstr(NumCol)

                    End If
                    tstr(NumCol) = Trim(Grid2.Cell(0, r).Text)
                    NumCol += 1
                End If
            Next
            chaine = Join(tstr, ",")

            Récup_AllNumAcc = chaine

        End Get
    End Property
    ''' <summary>
    ''' Upper-cased voiced notes of each column from Début to the last chord, capped at Terme.Value.
    ''' Columns whose voicing is blank are skipped.
    ''' </summary>
    Public ReadOnly Property Récup_notesAcc As String
        Get
            'cette fonction recupère les notes des accords lus dans la plage 

            Dim NumCol As Integer
            Dim tstr() As String
            Dim chaine As String
            Dim r, LigParDeb, derAccord As Integer
            NumCol = 0
            chaine = String.Empty
            ' Voicings are recomputed first, so the table reflects the current chords and keys.
            Calcul_AutoVoicingZ()
            ReDim Preserve tstr(0)
            LigParDeb = Convert.ToInt32(Début.Value)
            derAccord = Det_NumDerAccord()
            If derAccord > Terme.Value Then
                derAccord = Convert.ToInt32(Terme.Value)
            End If
            For r = LigParDeb To derAccord

                chaine = Trim(Harmonie.TableNotesAccordsZ(r, 1, 1))

                If Not chaine = "" And Not chaine = Nothing Then

                    If NumCol > UBound(tstr) Then
                        ReDim Preserve tstr(NumCol)

                    End If
                    tstr(NumCol) = Trim(UCase(Harmonie.TableNotesAccordsZ(r, 1, 1)))
                    NumCol += 1
                End If
            Next r

            chaine = String.Join(",", tstr)
            Récup_notesAcc = chaine

        End Get
    End Property
    ''' <summary>
    ''' Like Récup_notesAcc, but it prefixes the voicing of the chord sounding at Début when that
    ''' column has none, using the same start rule as Récup_Acc.
    ''' </summary>
    Public ReadOnly Property Récup_notesAcc2 As String
        Get
            'cette fonction recupère les notes des accords lus dans la plage 

            Dim NumCol As Integer
            Dim tstr() As String
            Dim chaine As String
            Dim r, LigParDeb, derAccord As Integer
            NumCol = 0
            chaine = String.Empty
            Calcul_AutoVoicingZ()
            ReDim Preserve tstr(0)
            LigParDeb = Convert.ToInt32(Début.Value)
            If Trim(Harmonie.TableNotesAccordsZ(LigParDeb, 1, 1)) = "" Then

                'recherche de l'accord le plus proche à gauche du point de départ:
                r = Det_AccordPréced(Convert.ToInt32(Début.Value))

                tstr(0) = Trim(UCase(Harmonie.TableNotesAccordsZ(r, 1, 1)))
                LigParDeb = Det_AccordSuiv(Convert.ToInt32(Début.Value))
                NumCol += 1

            End If
            derAccord = Det_NumDerAccord()
            If derAccord > Terme.Value Then
                derAccord = Convert.ToInt32(Terme.Value)
            End If

            For r = LigParDeb To derAccord

                ' Columns are chosen by the grid's row 2, while the values taken are from the
                ' voicing table.
                chaine = Trim(Grid2.Cell(2, r).Text)

                If Not chaine = "" And Not chaine = Nothing Then

                    If NumCol > UBound(tstr) Then
                        ReDim Preserve tstr(NumCol)

                    End If
                    tstr(NumCol) = Trim(UCase(Harmonie.TableNotesAccordsZ(r, 1, 1)))
                    NumCol += 1
                End If
            Next r
            chaine = String.Join(",", tstr)
            Récup_notesAcc2 = chaine

        End Get
    End Property
End Class
