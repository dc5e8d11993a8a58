' Handles the chord grid Grid2 as a drop target, along with the cadence pickers that fill it. A
' drop stores the dragged text, and Maj_DragDrop writes it into the column under the mouse. When
' Insert is checked and the grid has room, AccInsérer first shifts the later chords one column
' right. Maj_DragDrop then rebuilds the chord, scale, marker and degree lists and pushes them to
' every loaded piano roll, to Automation1 and to Drums; Maj_CopieAcc repeats that propagation
' without writing a cell. Small helpers respell sharps and flats and turn degree numbers into
' Roman numerals.
Imports System.Drawing.Drawing2D
Imports FlexCell
Imports System.Drawing.Printing
Imports Microsoft.Win32
Imports Microsoft.Win32.SafeHandles
Imports System.Runtime.InteropServices
Imports System.Math

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Picks a major cadence by the text shown in ComboBox3. The major flag and the clearing of
    ''' ComboBox4's text selection happen before the EnChargement test, so they still apply while
    ''' loading. The cadence mode is then set, previous colour marks are cleared, and one routine
    ''' runs per entry. French and English spellings of the same cadence call the same routine, and
    ''' Label28 echoes the chosen text. Text matching no case leaves the marks cleared and runs
    ''' nothing.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged_1(sender As Object, e As EventArgs)
        ModeSimple_Cadence = "Maj"
        ComboBox4.Select(0, 0)

        If EnChargement Then Exit Sub

        Cad_OrigineAccord = Harmonie.Modes.Cadence_Majeure
        OrigineAccord = Harmonie.Modes.Cadence_Majeure
        Mode_Cadence = Cad_OrigineAccord

        Cad_RAZ_CouleurMarquée()

        Select Case ComboBox3.Text
            Case "Anatole"
                Cad_AnatoleMaj()
                Label28.Text = "Anatole"
            Case "Forme2"
                Cad_Forme2()
                Label28.Text = "Forme2"
            Case "Forme3"
                Cad_Forme3()
                Label28.Text = "Forme3"
            Case "Complète"
                Cad_ComplèteMaj()
                Label28.Text = "Complète"
            Case "Complete"
                Cad_ComplèteMaj()
                Label28.Text = "Complete"
            Case "2-5-1"
                Cad_251Maj()
                Label28.Text = "2-5-1"
            Case "Demi"
                Cad_DemiMaj()
                Label28.Text = "Demi"
            Case "Half"
                Cad_DemiMaj()
                Label28.Text = "Half"
            Case "Parfaite"
                Cad_ParfaiteMaj()
                Label28.Text = "Parfaite"
            Case "Perfect"
                Cad_ParfaiteMaj()
                Label28.Text = "Perfect"
            Case "Plagale"
                Cad_PlagaleMaj()
                Label28.Text = "Plagale"
            Case "Plagal"
                Cad_PlagaleMaj()
                Label28.Text = "Plagal"
            Case "Plagale2"
                Cad_Plagale2Maj()
                Label28.Text = "Plagale2"
            Case "Plagal2"
                Cad_Plagale2Maj()
                Label28.Text = "Plagal2"
            Case "Rompue"
                Cad_RompueMaj()
                Label28.Text = "Rompue"
            Case "Broken"
                Cad_RompueMaj()
                Label28.Text = "Broken"
            Case "Rompue2"
                Cad_Rompue2Maj()
                Label28.Text = "Rompue2"
            Case "Broken2"
                Cad_Rompue2Maj()
                Label28.Text = "Broken2"
            Case "Rompue3"
                Cad_Rompue3Maj()
                Label28.Text = "Rompue3"
            Case "Broken3"
                Cad_Rompue3Maj()
                Label28.Text = "Broken3"
            Case "Modale"
                Cad_ModaleMaj()
                Label28.Text = "Modale"
            Case "Modal"
                Cad_ModaleMaj()
                Label28.Text = "Modal"
            Case "Modale2"
                Cad_Modale2Maj()
                Label28.Text = "Modale2"
            Case "Modal2"
                Cad_Modale2Maj()
                Label28.Text = "Modal2"
            Case "Modale3"
                Cad_Modale3Maj()
                Label28.Text = "Modale3"
            Case "Modal3"
                Cad_Modale3Maj()
                Label28.Text = "Modal3"
            Case "Napolitaine"
                Cad_NapolitaineMaj()
                Label28.Text = "Napolitaine"
            Case "Napolitan"
                Cad_NapolitaineMaj()
                Label28.Text = "Napolitan"
        End Select

        Exit Sub
    End Sub

    ''' <summary>
    ''' Minor counterpart of the ComboBox3 handler. It sets the shared mode to the minor cadence
    ''' before dispatching on ComboBox4's text.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged_1(sender As Object, e As EventArgs)
        ModeSimple_Cadence = "Min"
        ComboBox3.Select(0, 0)

        If EnChargement Then Exit Sub

        Cad_OrigineAccord = Harmonie.Modes.Cadence_Mineure
        OrigineAccord = Harmonie.Modes.Cadence_Mineure
        Mode_Cadence = Cad_OrigineAccord

        Cad_RAZ_CouleurMarquée()

        Select Case ComboBox4.Text
            Case "Anatole Min"
                Cad_AnatoleMin()
                Label28.Text = "Anatole Min"
            Case "Pseudo 2-5-1"
                Cad_Pseudo251Min()
                Label28.Text = "Pseudo 2-5-1"
            Case "Plagale"
                ' "Plagale" and "Plagal" show the longer labels "Plagale Min" and "Minor Plagal",
                ' not their own text.
                Cad_PLagalMin()
                Label28.Text = "Plagale Min"
            Case "Plagale Min"
                Cad_PLagalMin()
                Label28.Text = "Plagale Min"
            Case "Plagal"
                Cad_PLagalMin()
                Label28.Text = "Minor Plagal"
            Case "Minor Plagal"
                Cad_PLagalMin()
                Label28.Text = "Minor Plagal"
            Case "Hispanique"
                ' The Hispanic cadence overrides the minor mode set above with the mixed mode
                ' before its routine runs.
                Cad_OrigineAccord = Harmonie.Modes.Cadence_Mixte
                OrigineAccord = Harmonie.Modes.Cadence_Mixte
                Mode_Cadence = Cad_OrigineAccord
                Cad_HispaniqueMixte()
                Label28.Text = "Hispanique"
            Case "Hispanic"
                Cad_OrigineAccord = Harmonie.Modes.Cadence_Mixte
                OrigineAccord = Harmonie.Modes.Cadence_Mixte
                Mode_Cadence = Cad_OrigineAccord
                Cad_HispaniqueMixte()
                Label28.Text = "Hispanic"
        End Select

        Exit Sub
    End Sub

    Private Sub ComboBox6_SelectedIndexChanged_1(sender As Object, e As EventArgs)
        ' Outside loading, any change in ComboBox6 rebuilds the global chord table.
        If EnChargement Then Exit Sub
        CAD_Maj_TableGlobalAcc()
    End Sub

    ''' <summary>
    ''' Records where and what was dropped, then Maj_DragDrop writes the chord. The drop is written
    ''' here and not after the source's DoDragDrop, because Mono raises it after DoDragDrop returns.
    ''' </summary>
    Private Sub Grid2_DragDrop(sender As Object, e As DragEventArgs) Handles Grid2.DragDrop
        ' Maj_DragDrop reads Grid2.MouseCol itself rather than Colonne_Drag, so both describe the
        ' same drop point only while the mouse has not moved.
        Colonne_Drag = Grid2.MouseCol
        Ligne_Drag = Grid2.MouseRow
        Valeur_Drag = e.Data.GetData(DataFormats.Text)

        Flag_EcrDragDrop = True
        Maj_DragDrop()
    End Sub

    ''' <summary>
    ''' Writes the dragged chord into the column under the mouse, but only for columns 1 to
    ''' NbMesuresGrid2. It then recomputes repetitions and consistency before the derived lists are
    ''' rebuilt, so every view receives lists that already include the new chord.
    ''' </summary>
    Sub Maj_DragDrop()
        Dim valeur As String
        Dim Marq As String
        Dim Gam As String
        Dim Grad As String
        Dim Index As Integer
        Dim NumDerAcc As Integer
        Dim Colonne As Integer

        Colonne = Grid2.MouseCol
        ' NumDerAcc is the column of the last chord. Insertion needs NumDerAcc below
        ' NbMesuresGrid2 so the shifted last chord still has a column to land in.
        NumDerAcc = Det_NumDerAccord()

        If Colonne > 0 And Colonne <= NbMesuresGrid2 Then
            valeur = Valeur_Drag
            Valeur_Drag = "" ' un clic suivant sans dépôt ne réécrit pas cet accord
            Flag_EcrDragDrop = True

            ' Insertion happens only when the target column already holds a chord. Dropping on an
            ' empty column simply overwrites it, even with Insert checked. For an insertion the
            ' saved span runs from column 1 to NumDerAcc+1, which covers every column the shift
            ' rewrites; a plain overwrite saves only the target column.
            If Insert.Checked = True And NumDerAcc < NbMesuresGrid2 And Trim(Grid2.Cell(2, Colonne).Text) <> "" Then
                SAUV_Annuler(1, NumDerAcc + 1)
                AccInsérer(Colonne)
            Else
                SAUV_Annuler(Colonne, Colonne)
            End If

            ' Runs after AccInsérer, which leaves the target column holding its old chord, so this
            ' call replaces it with the dropped one.
            EcritureAccordDsGrid2(valeur, Colonne)

            Maj_Répétition()
            CtrlConsistVar()

            valeur = Det_ListAcc()
            Gam = Det_ListGam()
            Marq = Det_ListMarq()
            Grad = Trim(Det_ListTon())

            ' Five piano-roll slots exist; only the loaded ones receive the lists and are redrawn.
            For Index = 0 To 4

                If PIANOROLLChargé(Index) = True Then
                    listPIANOROLL(Index).PListAcc = Trim(valeur)
                    listPIANOROLL(Index).PListGam = Trim(Gam)
                    listPIANOROLL(Index).PListMarq = Trim(Marq)
                    listPIANOROLL(Index).PListTon = Grad

                    listPIANOROLL(Index).F1_Refresh()
                    listPIANOROLL(Index).Maj_CalquesMIDI()
                End If

            Next

            Automation1.PListAcc = Det_ListAcc()
            Automation1.PListMarq = Det_ListMarq()
            Automation1.F4_Refresh()

            Drums.PListAcc = Det_ListAcc()
            Drums.PListMarq = Det_ListMarq()
            Drums.F2_Refresh()

            Calcul_AutoVoicingZ()

        End If

        ' Runs even when the column was out of range: focus moves to the marker row of that column
        ' and the four modulation labels are reset to "---".
        Grid2.Cell(LigneMarqueurGrid2, Colonne).SetFocus()
        Maj_ModulationRadioB2(Colonne)

        LabModulat(0).Text = "---"
        LabModulat(1).Text = "---"
        LabModulat(2).Text = "---"
        LabModulat(3).Text = "---"
    End Sub

    ''' <summary>
    ''' Same refresh chain as the end of Maj_DragDrop, for chords already written by the caller. The
    ''' lists come from the whole grid, so the measure argument does not affect the result.
    ''' </summary>
    Sub Maj_CopieAcc(ByVal mesure As Integer)
        Dim valeur As Object
        Dim Marq As Object
        Dim Gam As Object
        Dim Grad As Object
        Dim Index As Integer

        Maj_Répétition()
        CtrlConsistVar()

        valeur = Det_ListAcc()
        Gam = Det_ListGam()
        Marq = Det_ListMarq()
        Grad = Trim(Det_ListTon())

        For Index = 0 To 4
            If PIANOROLLChargé(Index) = True Then
                listPIANOROLL(Index).PListAcc = Trim(valeur)
                listPIANOROLL(Index).PListGam = Trim(Gam)
                listPIANOROLL(Index).PListMarq = Trim(Marq)
                listPIANOROLL(Index).PListTon = Grad
                listPIANOROLL(Index).F1_Refresh()
                listPIANOROLL(Index).Maj_CalquesMIDI()
            End If
        Next

        Automation1.PListAcc = Det_ListAcc()
        Automation1.PListMarq = Det_ListMarq()
        Automation1.F4_Refresh()
        Drums.PListAcc = Det_ListAcc()
        Drums.PListMarq = Det_ListMarq()
        Drums.F2_Refresh()

        Calcul_AutoVoicingZ()
    End Sub

    ''' <summary>
    ''' Respells the five flat black keys as sharps; every other note comes back unchanged but
    ''' trimmed. For example, "Eb" gives "D#", while "E" and "Cb" are returned as they are.
    ''' </summary>
    Function TradD(ByVal note As String) As String
        Dim Originale As String
        Dim Traduite As String

        Originale = note
        Traduite = note

        If InStr(Originale, "b") <> 0 Then
            Select Case Originale
                Case "Db"
                    Traduite = "C#"
                Case "Eb"
                    Traduite = "D#"
                Case "Gb"
                    Traduite = "F#"
                Case "Ab"
                    Traduite = "G#"
                Case "Bb"
                    Traduite = "A#"
            End Select
        End If

        Return Trim(Traduite)
    End Function

    ''' <summary>
    ''' Inverse of TradD: it respells the five sharp black keys as flats, so "G#" gives "Ab".
    ''' </summary>
    Function TradB(ByVal note As String) As String
        Dim Originale As String
        Dim Traduite As String

        Originale = note
        Traduite = note

        If InStr(Originale, "#") <> 0 Then
            Select Case Originale
                Case "C#"
                    Traduite = "Db"
                Case "D#"
                    Traduite = "Eb"
                Case "F#"
                    Traduite = "Gb"
                Case "G#"
                    Traduite = "Ab"
                Case "A#"
                    Traduite = "Bb"
            End Select
        End If

        Return Trim(Traduite)
    End Function

    ''' <summary>
    ''' Chooses a spelling by sign: "#" routes through TradD and "b" through TradB. Any other sign
    ''' returns the note untouched and untrimmed. For example, TradDB("Bb", "#") gives "A#".
    ''' </summary>
    Function TradDB(ByVal note As String, ByVal signe As String) As String
        Dim nouvelle_note As String

        nouvelle_note = note

        If signe = "#" Then
            nouvelle_note = TradD(note)
        Else
            If signe = "b" Then nouvelle_note = TradB(note)
        End If

        Return nouvelle_note
    End Function

    ''' <summary>
    ''' Opens column colonne by moving columns colonne..NumDerAcc one place right, both in Grid2 and
    ''' in TableEventH. All of these columns are copied into lists first, because writing column n+1
    ''' overwrites a source that has not yet been read. For example, with colonne=3 and NumDerAcc=5,
    ''' columns 3, 4 and 5 land in 4, 5 and 6, and column 3 keeps its old content for the caller to
    ''' overwrite.
    ''' </summary>
    Sub AccInsérer(ByVal colonne As Integer)
        Dim MotsTona As Object
        Dim Index As Integer
        Dim IndexNew As Integer
        Dim tonalité As String
        Dim NumDerAcc As Integer

        NumDerAcc = Det_NumDerAccord()

        Dim Liste_Accgrid2 As New List(Of Accgrid2)
        Dim Liste_EventH As New List(Of EventH)

        If Insert.Checked = True And NumDerAcc < NbMesuresGrid2 Then

            For Index = colonne To NumDerAcc

                'sauvegarde de l’accord 

                Dim Accgrid2 As New Accgrid2 With {
                    .Marqueur = Trim(Grid2.Cell(LigneMarqueurGrid2, Index).Text),
                    .Accord = Trim(Grid2.Cell(2, Index).Text),
                    .Répet = Trim(Grid2.Cell(LigneRépetGrid2, Index).Text),
                    .Magneto = IdentVariation(Index),
                    .Gamme = Trim(Grid2.Cell(LigneGammeGrid2, Index).Text),
                    .PosOld = Index}
                Liste_Accgrid2.Add(Accgrid2)

                Dim [Event] As New EventH With {
                    .Accord = TableEventH(Index, 1, 1).Accord,
                    .Tonalité = TableEventH(Index, 1, 1).Tonalité,
                    .Degré = TableEventH(Index, 1, 1).Degré,
                    .Détails = TableEventH(Index, 1, 1).Détails,
                    .Gamme = TableEventH(Index, 1, 1).Gamme,
                    .Ligne = TableEventH(Index, 1, 1).Ligne,
                    .Marqueur = TableEventH(Index, 1, 1).Marqueur,
                    .Mode = TableEventH(Index, 1, 1).Mode,
                    .NumAcc = Index,
                    .NumMagnéto = TableEventH(Index, 1, 1).NumMagnéto,
                    .Répet = TableEventH(Index, 1, 1).Répet,
                    .Position = Trim(Str(Index) + ".1.1")}

                Liste_EventH.Add([Event])
            Next

            For Each ITem As Accgrid2 In Liste_Accgrid2
                'écriture des accords à décaler 

                IndexNew = Liste_Accgrid2.IndexOf(ITem) + colonne + 1

                ' TableEventH(IndexNew-1) is still the item's own original event here, because the
                ' table is shifted only in the next loop. That ordering is what lets the moved
                ' cell take the colour of its own key. An event whose Ligne is -1 blanks the
                ' destination instead.
                If TableEventH(IndexNew - 1, 1, 1).Ligne <> -1 Then
                    Grid2.Cell(LigneMarqueurGrid2, IndexNew).Text = ITem.Marqueur
                    Grid2.Cell(2, IndexNew).Text = ITem.Accord
                    Grid2.Cell(LigneRépetGrid2, IndexNew).Text = ITem.Répet
                    Grid2.Cell(LigneGammeGrid2, IndexNew).Text = ITem.Gamme

                    tonalité = TableEventH(IndexNew - 1, 1, 1).Tonalité
                    ' The colour dictionaries are looked up by the first word of the relative
                    ' major key.
                    tonalité = Det_RelativeMajeure2(tonalité)

                    MotsTona = Split(tonalité, " ")
                    Grid2.Cell(2, IndexNew).BackColor = DicoCouleur.Item(Trim(MotsTona(0)))
                    Grid2.Cell(2, IndexNew).ForeColor = DicoCouleurLettre.Item(MotsTona(0))
                    Grid2.Cell(LigneGammeGrid2, IndexNew).BackColor = DicoCouleur.Item(Trim(MotsTona(0)))
                    Grid2.Cell(LigneGammeGrid2, IndexNew).ForeColor = DicoCouleurLettre.Item(MotsTona(0))

                    ' The variation index is offset by 4 when reapplied.
                    ChoixVariationGrid2(IndexNew, IndexNew, ITem.Magneto + 4)
                Else
                    Grid2.Cell(LigneMarqueurGrid2, IndexNew).Text = ""
                    Grid2.Cell(2, IndexNew).Text = ""
                    Grid2.Cell(LigneRépetGrid2, IndexNew).Text = ""
                    Grid2.Cell(LigneGammeGrid2, IndexNew).Text = ""
                    Grid2.Cell(2, IndexNew).BackColor = Color.White
                    Grid2.Cell(2, IndexNew).ForeColor = Color.Black
                    Grid2.Cell(LigneGammeGrid2, IndexNew).BackColor = Color.White
                    Grid2.Cell(LigneGammeGrid2, IndexNew).ForeColor = Color.Black
                End If
            Next

            For Each Item As EventH In Liste_EventH

                'Sauvegarde TableEventH

                Index = Liste_EventH.IndexOf(Item)
                IndexNew = Liste_EventH.IndexOf(Item) + colonne + 1

                TableEventH(IndexNew, 1, 1).Accord = Liste_EventH(Index).Accord
                TableEventH(IndexNew, 1, 1).Tonalité = Liste_EventH(Index).Tonalité
                TableEventH(IndexNew, 1, 1).Degré = Liste_EventH(Index).Degré
                TableEventH(IndexNew, 1, 1).Répet = Liste_EventH(Index).Répet
                TableEventH(IndexNew, 1, 1).Détails = Liste_EventH(Index).Détails
                TableEventH(IndexNew, 1, 1).Gamme = Liste_EventH(Index).Gamme
                TableEventH(IndexNew, 1, 1).Ligne = Liste_EventH(Index).Ligne
                TableEventH(IndexNew, 1, 1).Marqueur = Liste_EventH(Index).Marqueur
                TableEventH(IndexNew, 1, 1).Mode = Liste_EventH(Index).Mode
                TableEventH(IndexNew, 1, 1).NumAcc = Liste_EventH(Index).NumAcc
                TableEventH(IndexNew, 1, 1).NumMagnéto = Liste_EventH(Index).NumMagnéto
                TableEventH(IndexNew, 1, 1).Position = Liste_EventH(Index).Position
            Next

        End If

        ' Unchecked in every case, so each insertion needs Insert to be checked again.
        Insert.Checked = False
        Grid2.Refresh()
    End Sub

    ''' <summary>
    ''' Returns -1 for column 0. For a column whose chord cell is empty, it walks left to just after
    ''' the last filled chord, so a write past the end lands next to the existing chords. With
    ''' chords in 1 to 3 and col 7, the walk stops at 3 and returns 4; with no chords it stops at 0
    ''' and returns 1.
    ''' </summary>
    Public Function Det_PlaceEcriture(ByVal col As Integer) As Integer
        Dim Colonne As Integer

        Det_PlaceEcriture = -1

        If col <> 0 Then

            Det_PlaceEcriture = col

            If Trim(Grid2.Cell(2, col).text) = "" Then
                Colonne = col
                Do
                    Colonne = Colonne - 1
                Loop Until Grid2.Cell(2, Colonne).text <> "" Or Colonne = 0
                Det_PlaceEcriture = Colonne + 1
            End If
        End If

        Exit Function
    End Function

    Private Sub Grid2_DragEnter(sender As Object, e As DragEventArgs) Handles Grid2.DragEnter
        ' Only text data is accepted, and always as a copy, which matches the
        ' GetData(DataFormats.Text) read in the drop handler.
        If e.Data.GetDataPresent(DataFormats.Text) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub Grid3_DragEnter(sender As Object, e As DragEventArgs)
        If e.Data.GetDataPresent(DataFormats.Text) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub Grid1_LeaveCell(Sender As Object, ByVal e As Grid.LeaveCellEventArgs)
        Dim Ligne As Integer

        Ligne = e.NewRow
    End Sub

    ''' <summary>
    ''' Maps a zero-based scale degree to a Roman numeral, so 4 gives "V". Values outside 0 to 6
    ''' give an empty string.
    ''' </summary>
    Function TradDegré_ChiffreLettre(ByVal Chiffre As Integer) As String
        Dim Lettre As String

        Lettre = ""

        Select Case Chiffre
            Case 0
                Lettre = "I"
            Case 1
                Lettre = "II"
            Case 2
                Lettre = "III"
            Case 3
                Lettre = "IV"
            Case 4
                Lettre = "V"
            Case 5
                Lettre = "VI"
            Case 6
                Lettre = "VII"
        End Select

        Return Lettre
    End Function

End Class
