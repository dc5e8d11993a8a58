' Restores grid cells from an undo snapshot, routes the Undo menu to the right editor, resets MIDI
' output, exports a MIDI file and drives the cadence panel. Undo for the chord grid reads the
' shared TZAnnulation array once, guarded by ZAnnulation_Valide, and writes each saved entry back
' into TableEventH and the Grid2 header row. Each cadence routine clears the five slots, refills
' the degree labels it needs and then calls CAD_Maj_TableGlobalAcc, which copies chord data and
' renders the notes. A mouse press on a cadence slot marks it and sets the shared Entrée_* values
' before Maj_AccordCadence runs. Depending on the button and modifier keys, the same press can
' then play the chord, show its source or start a drag.
Imports Microsoft.VisualBasic
Imports System
Imports System.Drawing.Drawing2D
Imports Microsoft.Win32
Imports Midi
Imports FlexCell
Imports System.Drawing.Printing
Imports VB = Microsoft.VisualBasic

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Annulation action Grid1"

    'ZAnnulation_Restitution : l'histograme des derniers effets produits sur la grille
    Sub ZAnnulation_Restitution()

        ' The snapshot can be replayed only once: the flag is cleared straight away, so a second
        ' call does nothing until other code sets it True again.
        If ZAnnulation_Valide = False Then Exit Sub

        ZAnnulation_Valide = False

        Dim i As Integer
        Dim k As Integer
        Dim q As Integer
        Dim ind As Integer
        Dim Tonique As String
        Dim colG3 As Integer

        ' TabEntry 0 carries Nb_Items, the index of the last entry, so the loop runs over 0..NéME
        ' inclusive. DiffMes is the measure span between the first and last entries; with m values
        ' 4 and 7 it is 3, and columns FirstCol to FirstCol+3 are cleared.
        Dim NéME As Integer = TZAnnulation(0).Nb_Items
        Dim DiffMes As Integer = TZAnnulation(NéME).m - TZAnnulation(0).m

        Dim LastColFin As Integer
        Dim MotsTonalité() As String

        '--

        LastColFin = ZAnnulation_FirstCol + DiffMes

        ' The whole range is wiped before rewriting, so a cell that has no entry in the snapshot
        ' ends up empty.
        Effacer_Grid2_3(ZAnnulation_FirstCol, LastColFin)

        i = 0
        Grid2.AutoRedraw = False

        ' Do...Loop Until runs the body before testing, so entry 0 is processed even when NéME is
        ' 0.
        Do

            If TZAnnulation(i).Actif = True Then

                'il s'agit d'une action sur une cellule
                If TZAnnulation(i).Mesure_Effacer = -1 Then
                    ' The target column is the first column plus the entry's stored offset. The
                    ' entry's t and ct fields give the second and third indices of TableEventH.
                    ind = ZAnnulation_FirstCol + TZAnnulation(i).Décalage
                    q = TZAnnulation(i).t
                    k = TZAnnulation(i).ct

                    TableEventH(ind, q, k).Accord = TZAnnulation(i).Accord
                    TableEventH(ind, q, k).Gamme = TZAnnulation(i).Gamme
                    TableEventH(ind, q, k).Mode = TZAnnulation(i).Mode
                    TableEventH(ind, q, k).Tonalité = TZAnnulation(i).Tonalité

                    TableEventH(ind, q, k).Marqueur = TZAnnulation(i).Marqueur
                    TableEventH(ind, q, k).Degré = TZAnnulation(i).Degré
                    ' Position is rebuilt as "column.q.k", for example "12.2.3".
                    ' Det_Présence_Marqueurs2 counts a cell only when this Position is non-blank.
                    Entrée_Position = Trim(Str(ind)) & "." & Trim(Str(q)) & "." & Trim(Str(k))
                    TableEventH(ind, q, k).Position = Entrée_Position
                    TableEventH(ind, q, k).Détails = TZAnnulation(i).Détails

                    Grid2.AutoRedraw = False

                    ' When the header cell is blank, the restored chord is written on its own
                    ' (translated for "fr") and the cell is locked. Otherwise the text is
                    ' recomputed for the whole column by ChaineAccord.
                    If Trim(Grid2.Cell(1, ind).Text) = "" Then
                        Grid2.Cell(1, ind).Locked = False
                        Grid2.Cell(1, ind).Alignment = 10 'left, top
                        Grid2.Cell(1, ind).Text = TZAnnulation(i).Accord
                        If Langue = "fr" Then Grid2.Cell(1, ind).Text = TradAcc_AnglLat(TZAnnulation(i).Accord)
                        Grid2.Cell(1, ind).Locked = True
                        Grid2.ReadonlyFocusRect = FocusRectEnum.None
                    Else
                        Grid2.Cell(1, ind).Text = ChaineAccord(ind)
                    End If

                    ' The tonic is the first word of the saved tonality, so "C Maj" gives "C". It
                    ' is the key for both colour dictionaries.
                    MotsTonalité = Split(Trim(TZAnnulation(i).Tonalité), " ")
                    Tonique = MotsTonalité(0)

                    colG3 = Det_IndexGrid3_De_ColGrid2(ind)

                    ' Worked example: if the Grid3 start index for the column is 5, q is 2,
                    ' Det_NbDivTemps2(2) returns 4 and k is 3, then colG3 is 5 + 4 + 2 = 11.
                    colG3 = colG3 + (q - 1) * Det_NbDivTemps2(q) + (k - 1)

                    ' No colour is set when colG3 is 1. Grid2 column 1 gets red on white instead
                    ' of the tonic colours.
                    If colG3 <> 1 Then
                        If ind <> 1 Then
                            Grid2.Cell(1, ind).BackColor = DicoCouleur(Tonique)
                            Grid2.Cell(1, ind).ForeColor = DicoCouleurLettre(Tonique)
                        Else
                            Grid2.Cell(1, ind).BackColor = Color.Red
                            Grid2.Cell(1, ind).ForeColor = Color.White
                        End If
                    End If

                    ' Redraw is switched back on and refreshed after every restored cell, so each
                    ' cell appears as soon as it is written.
                    Grid2.AutoRedraw = True
                    Grid2.Refresh()

                Else
                    ' An entry whose Mesure_Effacer is not -1 records a measure to clear rather
                    ' than a cell to restore. Only that single measure is wiped.
                    Effacer_Grid2_3(TZAnnulation(i).Mesure_Effacer, TZAnnulation(i).Mesure_Effacer)

                End If

            End If

            i = i + 1

        Loop Until i > NéME

    End Sub

    Private Sub NotesCommunes2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' The action is chosen by OngletCours_Edition: 0 is the shared harmony area, 1–3 and 5–8 are
    ''' piano rolls, and any other value goes to the drum editor.
    ''' </summary>
    Private Sub AnnulerToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AnnulerToolStripMenuItem.Click

        'AnnulerToolStripMenuItem_Click()
        '------------------------------------------------------------------------------------------------------------------

        Select Case OngletCours_Edition

            ' Only sub-tabs 0–3 and 127 trigger the global undo followed by a voicing
            ' recalculation. Other sub-tab values do nothing.
            Case 0 '     acces menu temporaire commun HyperARP, Assist, Courbe et Piano

                Select Case OngletCours_HyperARP
                    Case 0, 1, 2, 3, 127 'menus Harmonie, Assist, Courbe, Piano et menu vide
                        MAj_Annuler()
                        Calcul_AutoVoicingZ()
                End Select


            Case 1, 2, 3, 5, 6, 7, 8 'menus pianos

                Dim ind_Hyb_Grid1 As Integer
                ' Maps a tab index to a listPIANOROLL index while skipping tab 4, which falls to
                ' Case Else. Tabs 1–3 give 0–2 and tabs 5–8 give 3–6; for example, tab 6 gives 4.
                ind_Hyb_Grid1 = OngletCours_Edition - 1

                If OngletCours_Edition > 3 Then
                    ind_Hyb_Grid1 = OngletCours_Edition - 2
                End If

                With listPIANOROLL(ind_Hyb_Grid1)

                    ' Only piano-origin rolls are undone. If the assist flag is set, the global
                    ' undo runs and the flag is cleared, so the next undo on that roll goes to its
                    ' own AnnulerData2.
                    If .Orig_PianoR.Orig1 = OrigPianoCourbe.Piano Then

                        If listPIANOROLL(ind_Hyb_Grid1).flagAssist2_Z = True Then

                            MAj_Annuler()

                            Calcul_AutoVoicingZ()
                            listPIANOROLL(ind_Hyb_Grid1).flagAssist2_Z = False
                        Else
                            listPIANOROLL(ind_Hyb_Grid1).AnnulerData2()
                        End If
                    End If
                End With

            Case Else 'drumEdit

                ' The drum clip is restored only when the drum editor's origin grid is "Grid1".
                If Drums.PGridOrigine = "Grid1" Then
                    Drums.Restit_ClipAnnuler()
                End If


                If Drums.PGridOrigine = "Grid2" Then

                End If

        End Select

    End Sub

    Sub Annuler()

        ' The snapshot is replayed only when its grid is neither Grid1 nor Grid4. For those two
        ' grids, this routine does nothing.
        If TZAnnulationGrid1.Grille = TamponInfoGrid1.TGrilleCours.Grid1 Or TZAnnulationGrid1.Grille = TamponInfoGrid1.TGrilleCours.Grid4 Then

        Else
            ZAnnulation_Restitution()

        End If

    End Sub

    Private Sub MIDIResetToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MIDIResetToolStripMenuItem.Click
        MIDIReset()

    End Sub

    Public Sub MIDIReset()

        ' Opens the selected output if needed, so that SilenceAllNotes has an open port. Notes are
        ' stopped on the application side first and then on the device, and the controllers are
        ' reinitialised last.
        If SortieMidi(ChoixSortieMidi).IsOpen = False Then SortieMidi(ChoixSortieMidi).Open()

        ToutesNotesOff() 'on arrête toutes les notes

        SortieMidi(ChoixSortieMidi).SilenceAllNotes()

        Init_CTRLMIDI2()

    End Sub

    'ExportMIDI ()
    '-------------------------------------------------------------------------------------------------------------
    Public Sub ExportMIDI()

        Try

            Dim CheminTempo As String

            ' Nothing is exported unless Det_NomFichMIDI returns True. It is expected to set
            ' FichierMIDI, which is used as the copy destination.
            If Det_NomFichMIDI() = True Then

                Cursor.Current = Cursors.WaitCursor

                CheminTempo = Création_CTemp() & "\" & "djgbv58147.mid"

                ' CopyFile reads the temporary file right after CalculArp(True), so that file must
                ' exist by then. If it does not, the exception is handled in Catch.
                Call MainArp.CalculArp(True)

                ' The existing target is deleted first, because My.Computer.FileSystem.CopyFile
                ' without an overwrite argument throws when the destination already exists.
                If My.Computer.FileSystem.FileExists(FichierMIDI) = True Then
                    My.Computer.FileSystem.DeleteFile(FichierMIDI)
                End If
                My.Computer.FileSystem.CopyFile(CheminTempo, FichierMIDI)
            End If

            ' The cursor is reset here even when no file name was chosen. On the exception path
            ' this line is skipped.
            Cursor.Current = Cursors.Default

        Catch ex As Exception

            If LangueIHM = "fr" Then
                MessageHV.PTitre = "Avertissement"
                MessageHV.PContenuMess = "Erreur interne : procédure ExportMIDI : " & ex.Message
                MessageHV.PTypBouton = "OK"
            Else
                MessageHV.PTitre = "Warning"
                MessageHV.PContenuMess = "Internal Error : procédure ExportMIDI : " & ex.Message
                MessageHV.PTypBouton = "OK"
            End If

            ' Transparent helper forms are hidden before the modal message is shown. After the
            ' dialog closes, the End statement stops the whole application.
            Cacher_FormTransparents()
            MessageHV.ShowDialog()

            End

        End Try

    End Sub

    Function Det_Présence_Marqueurs2() As Boolean

        Dim Marqueur_Présent As Boolean
        Dim valcol As Integer
        Dim valLigne As Integer
        Dim valK As Integer

        ' Scans every cell of the three-dimensional TableEventH and returns True if any cell has
        ' both a non-blank Marqueur and a non-blank Position. It returns False when none does.
        Det_Présence_Marqueurs2 = False

        Marqueur_Présent = False
        For valcol = 0 To UBound(TableEventH, 1)
            For valLigne = 0 To UBound(TableEventH, 2)
                For valK = 0 To UBound(TableEventH, 3)
                    If Trim(TableEventH(valcol, valLigne, valK).Marqueur) <> "" And Trim(TableEventH(valcol, valLigne, valK).Position) <> "" Then
                        Marqueur_Présent = True
                        ' Exit For leaves only the innermost loop. The outer loops keep running,
                        ' but the result stays True.
                        Exit For
                    End If
                Next
            Next
        Next

        Return Marqueur_Présent

    End Function

#End Region

#Region "MenuExportMIDI "

    Private Sub MenuExportsMIDI_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuExportsMIDI.MouseHover

    End Sub

#End Region
#Region "Cadence"


    ''' <summary>
    ''' Clears all five cadence slots (0–4) and hides them, so each caller needs to re-show only the
    ''' slots it fills. A shorter cadence therefore never shows leftovers from a longer one. Skipped
    ''' while EnChargement is True.
    ''' </summary>
    Sub CAD_Init_Aff()

        Dim i As Integer

        If EnChargement = True Then Exit Sub

        For i = 0 To 4
            TabCadDegrés(i).Visible = True
            TabCad(i).Visible = True
            TabCadDegrés(i).Text = ""
            TabCad(i).Text = ""
            TabCad(i).Visible = False
            TabCadDegrés(i).Visible = False
        Next

    End Sub


    ''' <summary>
    ''' Clears the text of the seven blues slots (0–6) but leaves their visibility unchanged.
    ''' Skipped while loading.
    ''' </summary>
    Sub BLUES_Init_Aff()

        Dim i As Integer

        If EnChargement = True Then Exit Sub

        For i = 0 To 6
            TabBluesDegrés(i).Text = ""
            TabBlues(i).Text = ""
        Next

    End Sub

    Public Sub Cad_ComplèteMaj()

        If EnChargement = True Then Exit Sub

        CAD_Init_Aff()

        TabCadDegrés(0).Text = "I"
        TabCadDegrés(0).Visible = True
        TabCad(0).Visible = True

        TabCadDegrés(1).Text = "IV"
        TabCadDegrés(1).Visible = True
        TabCad(1).Visible = True

        TabCadDegrés(2).Text = "V"
        TabCadDegrés(2).Visible = True
        TabCad(2).Visible = True

        TabCadDegrés(3).Text = "I"
        TabCadDegrés(3).Visible = True
        TabCad(3).Visible = True

        CAD_Maj_TableGlobalAcc()

    End Sub


    Public Sub Cad_251Maj()

        If EnChargement = True Then Exit Sub

        CAD_Init_Aff()

        TabCadDegrés(0).Text = "I"
        TabCadDegrés(0).Visible = True
        TabCad(0).Visible = True

        TabCadDegrés(1).Text = "II"
        TabCadDegrés(1).Visible = True
        TabCad(1).Visible = True

        TabCadDegrés(2).Text = "V"
        TabCadDegrés(2).Visible = True
        TabCad(2).Visible = True

        TabCadDegrés(3).Text = "I"
        TabCadDegrés(3).Visible = True
        TabCad(3).Visible = True

        CAD_Maj_TableGlobalAcc()

    End Sub


    Public Sub Cad_DemiMaj()

        If EnChargement = True Then Exit Sub

        CAD_Init_Aff()

        TabCadDegrés(0).Text = "V"
        TabCadDegrés(0).Visible = True
        TabCad(0).Visible = True

        TabCadDegrés(1).Text = "II"
        TabCadDegrés(1).Visible = True
        TabCad(1).Visible = True

        TabCadDegrés(2).Text = "V"
        TabCadDegrés(2).Visible = True
        TabCad(2).Visible = True

        CAD_Maj_TableGlobalAcc()

    End Sub

    Public Sub Cad_ParfaiteMaj()

        If EnChargement = True Then Exit Sub

        CAD_Init_Aff()

        TabCadDegrés(0).Text = "I"
        TabCadDegrés(0).Visible = True
        TabCad(0).Visible = True

        TabCadDegrés(1).Text = "V"
        TabCadDegrés(1).Visible = True
        TabCad(1).Visible = True

        TabCadDegrés(2).Text = "I"
        TabCadDegrés(2).Visible = True
        TabCad(2).Visible = True

        CAD_Maj_TableGlobalAcc()

    End Sub

    Public Sub Cad_PlagaleMaj()

        If EnChargement = True Then Exit Sub

        CAD_Init_Aff()

        TabCadDegrés(0).Text = "I"
        TabCadDegrés(0).Visible = True
        TabCad(0).Visible = True

        TabCadDegrés(1).Text = "IV"
        TabCadDegrés(1).Visible = True
        TabCad(1).Visible = True

        TabCadDegrés(2).Text = "I"
        TabCadDegrés(2).Visible = True
        TabCad(2).Visible = True

        CAD_Maj_TableGlobalAcc()

    End Sub

    ''' <summary>
    ''' Uses all five slots (I–V–VI–IV–I), which is the most the shared five-slot arrays allow.
    ''' </summary>
    Public Sub Cad_Plagale2Maj()

        If EnChargement = True Then Exit Sub

        CAD_Init_Aff()

        TabCadDegrés(0).Text = "I"
        TabCadDegrés(0).Visible = True
        TabCad(0).Visible = True

        TabCadDegrés(1).Text = "V"
        TabCadDegrés(1).Visible = True
        TabCad(1).Visible = True

        TabCadDegrés(2).Text = "VI"
        TabCadDegrés(2).Visible = True
        TabCad(2).Visible = True

        TabCadDegrés(3).Text = "IV"
        TabCadDegrés(3).Visible = True
        TabCad(3).Visible = True

        TabCadDegrés(4).Text = "I"
        TabCadDegrés(4).Visible = True
        TabCad(4).Visible = True

        CAD_Maj_TableGlobalAcc()

    End Sub

    Public Sub Cad_ModaleMaj()

        If EnChargement = True Then Exit Sub

        CAD_Init_Aff()

        TabCadDegrés(0).Text = "IV"
        TabCadDegrés(0).Visible = True
        TabCad(0).Visible = True

        TabCadDegrés(1).Text = "II"
        TabCadDegrés(1).Visible = True
        TabCad(1).Visible = True

        TabCadDegrés(2).Text = "IV"
        TabCadDegrés(2).Visible = True
        TabCad(2).Visible = True

        CAD_Maj_TableGlobalAcc()

    End Sub

    Public Sub Cad_RompueMaj()

        If EnChargement = True Then Exit Sub

        CAD_Init_Aff()

        TabCadDegrés(0).Text = "I"
        TabCadDegrés(0).Visible = True
        TabCad(0).Visible = True

        TabCadDegrés(1).Text = "V"
        TabCadDegrés(1).Visible = True
        TabCad(1).Visible = True


        TabCadDegrés(2).Text = "VI"
        TabCadDegrés(2).Visible = True
        TabCad(2).Visible = True

        CAD_Maj_TableGlobalAcc()

    End Sub

    ''' <summary>
    ''' Also fills all five slots; the degree sequence is VI–V–IV–V–VI.
    ''' </summary>
    Public Sub Cad_Rompue2Maj()

        If EnChargement = True Then Exit Sub

        CAD_Init_Aff()

        TabCadDegrés(0).Text = "VI"
        TabCadDegrés(0).Visible = True
        TabCad(0).Visible = True

        TabCadDegrés(1).Text = "V"
        TabCadDegrés(1).Visible = True
        TabCad(1).Visible = True

        TabCadDegrés(2).Text = "IV"
        TabCadDegrés(2).Visible = True
        TabCad(2).Visible = True

        TabCadDegrés(3).Text = "V"
        TabCadDegrés(3).Visible = True
        TabCad(3).Visible = True

        TabCadDegrés(4).Text = "VI"
        TabCadDegrés(4).Visible = True
        TabCad(4).Visible = True

        CAD_Maj_TableGlobalAcc()

    End Sub

    Public Sub Cad_Rompue3Maj()

        If EnChargement = True Then Exit Sub

        CAD_Init_Aff()

        TabCadDegrés(0).Text = "VI"
        TabCadDegrés(0).Visible = True
        TabCad(0).Visible = True

        TabCadDegrés(1).Text = "IV"
        TabCadDegrés(1).Visible = True
        TabCad(1).Visible = True

        TabCadDegrés(2).Text = "V"
        TabCadDegrés(2).Visible = True
        TabCad(2).Visible = True

        TabCadDegrés(3).Text = "VI"
        TabCadDegrés(3).Visible = True
        TabCad(3).Visible = True

        CAD_Maj_TableGlobalAcc()

    End Sub

    Public Sub Cad_Modale2Maj()

        If EnChargement = True Then Exit Sub

        CAD_Init_Aff()

        TabCadDegrés(0).Text = "VI"
        TabCadDegrés(0).Visible = True
        TabCad(0).Visible = True

        TabCadDegrés(1).Text = "III"
        TabCadDegrés(1).Visible = True
        TabCad(1).Visible = True

        TabCadDegrés(2).Text = "VI"
        TabCadDegrés(2).Visible = True
        TabCad(2).Visible = True

        CAD_Maj_TableGlobalAcc()

    End Sub


    Public Sub Cad_NapolitaineMaj()

        If EnChargement = True Then Exit Sub

        CAD_Init_Aff()

        TabCadDegrés(0).Text = "III"
        TabCadDegrés(0).Visible = True
        TabCad(0).Visible = True

        TabCadDegrés(1).Text = "IV"
        TabCadDegrés(1).Visible = True
        TabCad(1).Visible = True

        TabCadDegrés(2).Text = "III"
        TabCadDegrés(2).Visible = True
        TabCad(2).Visible = True

        CAD_Maj_TableGlobalAcc()

    End Sub

    Public Sub Cad_Modale3Maj()

        If EnChargement = True Then Exit Sub

        CAD_Init_Aff()

        TabCadDegrés(0).Text = "VI"
        TabCadDegrés(0).Visible = True
        TabCad(0).Visible = True

        TabCadDegrés(1).Text = "VII"
        TabCadDegrés(1).Visible = True
        TabCad(1).Visible = True

        TabCadDegrés(2).Text = "VI"
        TabCadDegrés(2).Visible = True
        TabCad(2).Visible = True

        CAD_Maj_TableGlobalAcc()

    End Sub

    Sub CAD_Maj_TableGlobalAcc()

        Dim j As Integer
        Dim k As Integer

        ' Copies rows 0 and 1 of TableGlobalAcc into the cadence table for all seven degree
        ' columns (k 0–6), using both middle indices 0 and 1.
        For k = 0 To 6

            For j = 0 To 1
                CAD_TableGlobalAcc(j, 0, k) = TableGlobalAcc(j, 0, k)
                CAD_TableGlobalAcc(j, 1, k) = TableGlobalAcc(j, 1, k)
            Next j

        Next k

        ' Notes are rendered only for ComboBox6 index 0 (CAD_Menu3_notes) or 1 (CAD_Menu4_notes).
        ' Any other index, including -1 when nothing is selected, leaves the notes unrendered.
        Select Case ComboBox6.SelectedIndex

            Case 0
                CAD_Menu3_notes()

            Case 1
                CAD_Menu4_notes()

        End Select

    End Sub

    'CAD_Maj_TableCoursAccInit (): Init des élts  de la TableCours
    '--------------------------------------------------------------------------------
    Sub CAD_Maj_TableCoursAccInit()

        Dim k As Integer

        ' Resets all seven entries of the current cadence table to "3 Notes", octave "0", with the
        ' chord taken from TableGlobalAcc(0, 0, k).
        For k = 0 To 6


            CAD_TableCoursAcc(k).TyAcc = "3 Notes"
            CAD_TableCoursAcc(k).Accord = TableGlobalAcc(0, 0, k)
            CAD_TableCoursAcc(k).Octave = "0"

        Next k

    End Sub

    Private Sub TabCad_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim indice As Integer
        Dim Lab As Label

        Lab = sender

        indice = Val(Lab.Tag)

        ' A chord that was sounded on mouse-down is stopped on release and the flag is cleared, so
        ' a later release does not stop it again.
        If AccordAEtéJoué = True Then
            CouperJouerAccord2()
            AccordAEtéJoué = False
        End If

        RAZ_AffNoteAcc()

    End Sub


    Private Sub TabCad_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim CadDegré As String
        Dim CadGamme As String
        Dim indice As Integer
        Dim Lab As Label

        Lab = sender
        ' The label's Tag holds its slot number, 0–4. Val returns 0 for a non-numeric Tag.
        indice = Val(Lab.Tag) 'valeur de l'indice pour le label de l'accord de la cadence

        CadDegré = (TabCadDegrés(indice).Text) 'degré du label


        ' This is the default label index from the major degree table. The minor and Hispanic
        ' branches below overwrite it.
        CAD_LabelCours = Calc_CadDegrés(Trim(CadDegré))

        ' A left press marks the slot. A right press marks it only when the slot holds a chord,
        ' meaning it is neither blank nor the "___" placeholder. It then refreshes the
        ' context-menu entries and shows ContextMenuStrip4 at the click point.
        If e.Button <> System.Windows.Forms.MouseButtons.Left Then

        Else
            Cad_MarquerAccord(indice) ' Marquage de l'accord de la Cadence
        End If

        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            If Trim(TabCad(indice).Text) <> "___" And Trim(TabCad(indice).Text) <> "" Then
                Cad_MarquerAccord(indice) ' Marquage de l'accord de la Cadence

                '----
                Maj_TousAccordsMnContextCAD(indice) 'lancer Maj_MnContextCAD et Cad_Rotation_Degrés
                '----
                CAD_Accord.Text = Trim(TabCad(indice).Text)
                ContextMenuStrip4.Show(sender, e.Location)
            End If
        End If


        CadGamme = Det_TonaCours2()
        ' Names are kept in English ("C Maj"), as for the minor scale below.
        If Langue = "fr" Then CadGamme = TradAcc_LatAngl(CadGamme)

        ' Set by default to the major key, for example "C Maj". Only the major origin also copies
        ' it into Entrée_Gamme.
        Entrée_Tonalité = Trim(CadGamme & " Maj")

        If Cad_OrigineAccord = Modes.Cadence_Majeure Then

            Entrée_Tonalité = Trim(CadGamme & " Maj")
            Entrée_Gamme = Entrée_Tonalité

        End If

        ' For minor cadences the scale comes from the first word of ComboBox2 plus " MinH", so "A
        ' Min" gives "A MinH". The label index is looked up in the minor degree table.
        If Cad_OrigineAccord = Modes.Cadence_Mineure Then

            Dim Nom As String
            Dim CadGammeMin As String
            Dim MotsNom() As String

            Nom = Trim((ComboBox2.Text))
            If Langue = "fr" Then Nom = TradAcc_LatAngl(Trim(ComboBox2.Text))

            MotsNom = Split(Trim(Nom), " ")

            CadGammeMin = MotsNom(0)

            Entrée_Tonalité = Trim(CadGamme & " Maj")
            Entrée_Gamme = Trim(CadGammeMin & " MinH")

            CAD_LabelCours = Det_IndexDegréMin(Trim(TabCadDegrés(indice).Text))

        End If

        ' Only the "Hispanique"/"Hispanic" mode is handled here; any other mode leaves the
        ' defaults set above. The scale depends on the degree, through Hispanique_Gamme.
        If Cad_OrigineAccord = Modes.Cadence_Mixte Then

            Dim ModeM As String

            ModeM = ComboBox4.Text

            Select Case ModeM
                Case "Hispanique", "Hispanic"
                    Dim MotsGamme() As String

                    Entrée_Tonalité = Trim(CadGamme & " Maj")
                    Entrée_Gamme = Hispanique_Gamme(indice)

                    MotsGamme = Split(Trim(Entrée_Gamme), " ")


                    CAD_LabelCours = Calc_CadDegrés(Trim(TabCadDegrés(indice).Text))
                Case Else


            End Select

        End If

        ' Called after every Entrée_* value and CAD_LabelCours have been set, so it works on the
        ' values for this slot.
        Maj_AccordCadence(indice) ' substitutions et modulations de l'accord cliqué

        ' Ctrl+left takes the key from the first word of ComboBox1 and plays the slot's chord, but
        ' only when the MIDI output list is not empty.
        If e.Button = MouseButtons.Left And My.Computer.Keyboard.CtrlKeyDown = True Then

            CadGamme = Trim(ComboBox1.Text)
            Dim MotsTona() As String = Split(CadGamme)
            Clef = Trim(Det_Clef(MotsTona(0)))

            If Me.ComboMidiOut.Items.Count > 0 Then
                JouerAccord(Trim(Me.TabCad(indice).Text))
            End If
        End If


        ' A middle click with no modifier keys shows where the slot's chord comes from.
        If e.Button = MouseButtons.Middle And My.Computer.Keyboard.CtrlKeyDown = False And My.Computer.Keyboard.AltKeyDown = False And My.Computer.Keyboard.ShiftKeyDown = False Then
            AfficherAccordSource(Trim(Me.TabCad(indice).Text))
        End If

        If e.Button = MouseButtons.Left And My.Computer.Keyboard.CtrlKeyDown = False And My.Computer.Keyboard.AltKeyDown = False And My.Computer.Keyboard.ShiftKeyDown = False Then
            ' A plain left click both marks the slot (above) and starts a drag. Grid2_DragDrop
            ' writes the chord where it is dropped.
            TabCad(indice).DoDragDrop(TabCad(indice).Text, DragDropEffects.Copy Or DragDropEffects.Move)

        End If

    End Sub

    Public Function Det_DegréMinMaj(ByVal degréMaj As Integer) As Integer

        Dim degréMin As Integer

        ' The mapping is the same as (degréMaj + 2) Mod 7 for 0–6; for example, 4 gives 6 and 5
        ' gives 0.
        degréMin = 0

        ' Fixed map 0→2, 1→3, 2→4, 3→5, 4→6, 5→0, 6→1. Any other value returns 0.
        Select Case degréMaj

            Case 0
                degréMin = 2

            Case 1
                degréMin = 3

            Case 2
                degréMin = 4

            Case 3
                degréMin = 5

            Case 4
                degréMin = 6

            Case 5
                degréMin = 0

            Case 6
                degréMin = 1


        End Select

        Return degréMin

    End Function

    ''' <summary>
    ''' Returns the scale to use for a Hispanic cadence slot. Degrees V and IV give the current
    ''' major key, and III and VI give the harmonic minor built from ComboBox2's first word. Any
    ''' other degree returns the empty initial value.
    ''' </summary>
    Public Function Hispanique_Gamme(ByVal ind As Integer) As String

        Dim DegréCad As String

        Dim NomMode As String
        Dim MotsNom() As String

        Hispanique_Gamme = ""

        DegréCad = TabCadDegrés(ind).Text

        Select Case Trim(DegréCad)

            Case "V", "IV"

                Hispanique_Gamme = Trim(Det_TonaCours2() & " Maj")
                If Langue = "fr" Then Hispanique_Gamme = TradAcc_LatAngl(Hispanique_Gamme)

            Case "III", "VI"
                NomMode = Trim((ComboBox2.Text))
                If Langue = "fr" Then NomMode = TradAcc_LatAngl(Trim(ComboBox2.Text))

                MotsNom = Split(Trim(NomMode), " ")

                Hispanique_Gamme = Trim(MotsNom(0) & " MinH")

            Case Else

        End Select

    End Function

    Sub Cad_RAZ_CouleurMarquée()

        Dim m As Integer

        If EnChargement = True Then Exit Sub

        ' All five slots return to the chord colour of the current mode ("Maj" or otherwise
        ' minor), and every degree label goes back to gold on black.
        If ModeSimple_Cadence = "Maj" Then

            For m = 0 To 4
                TabCad(m).BackColor = Couleur_Accord_Majeur
                TabCad(m).ForeColor = Color.Black

                TabCadDegrés(m).BackColor = Color.Gold
                TabCadDegrés(m).ForeColor = Color.Black

            Next

        Else

            For m = 0 To 4
                TabCad(m).BackColor = Couleur_Accord_Mineur
                TabCad(m).ForeColor = Color.Black

                TabCadDegrés(m).BackColor = Color.Gold
                TabCadDegrés(m).ForeColor = Color.Black

            Next

        End If

    End Sub

    ' Marquage de l'accord de la Cadence
    '----------------------------------------------------------------------
    Sub Cad_MarquerAccord(ByVal ind As Integer)

        Dim CadDegré As String
        Dim LInd As Integer


        ' A blank slot or one showing the "___" placeholder cannot be marked.
        If Trim(TabCad(ind).Text) = "" Then Exit Sub
        If TabCad(ind).Text = "___" Then Exit Sub

        Cad_RAZ_CouleurMarquée()

        TabCad(ind).BackColor = Couleur_Accord_Marqué
        TabCad(ind).ForeColor = Color.Yellow

        CadDegré = TabCadDegrés(ind).Text 'degré qui subira l'opération

        ' The major degree table is used only for the Cadence_Majeure origin. Minor and mixed
        ' origins both use the minor table to find the CAD_TableCoursAcc entry to flag.
        If Cad_OrigineAccord = Modes.Cadence_Majeure Then LInd = Det_IndexDegré(CadDegré) Else LInd = Det_IndexDegréMin(CadDegré)

        CAD_TableCoursAcc(LInd).Marqué = True
        AccordMarqué = Trim(TabCad(ind).Text)
        Entrée_Accord = AccordMarqué

        TabCad(ind).Refresh()

    End Sub

#End Region

End Class
