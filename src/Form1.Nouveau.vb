' Resets the form for a new project, loads harmonic events into a three-dimensional table, and
' repaints the chord grid Grid2 from that table. Nouv clears the piano rolls, automation curves,
' mixer and Grid2, rebuilds the grid from a time signature string, then restores default
' selections. NouvPourOuvrir closes the MIDI output, runs Nouv("4/4") and reopens the output.
' Ouvrir_EVENTH fills TableEventH, indexed by bar, sub-beat and position, and Maj_Grilles later
' reads entry (bar, 1, 1) of each bar to paint the grid columns. The zoom helpers step column
' widths through fixed ladders and keep the horizontal scroll position.
Imports FlexCell
Imports Midi

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stores one event in TableEventH at the slot given by Position, which must hold at least
    ''' three dot-separated parts, or indexing Tab_Pos(1) or Tab_Pos(2) throws. Text fields are
    ''' stored trimmed.
    ''' </summary>
    Private Sub Ouvrir_EVENTH(ByVal Ligne As String,
                              ByVal Position As String,
                              ByVal Marqueur As String,
                              ByVal Tonalité As String,
                              ByVal Accord As String,
                              ByVal Gamme As String,
                              ByVal Mode As String,
                              ByVal Degré As String,
                              ByVal Détails As String,
                              ByVal Rép As String)

        Dim Tri As Integer
        Dim Mes As Integer
        Dim Pos As Integer

        ' Val reads only leading digits, so "3.2.1" gives Mes 3, Tri 2 and Pos 1, and a
        ' non-numeric part gives 0.
        Dim Tab_Pos() = Split(Position, ".")
        Mes = CInt(Val(Tab_Pos(0)))
        Tri = CInt(Val(Tab_Pos(1)))
        Pos = CInt(Val(Tab_Pos(2)))

        TableEventH(Mes, Tri, Pos).Ligne = CInt(Val(Ligne))
        TableEventH(Mes, Tri, Pos).Position = Trim(Position)
        TableEventH(Mes, Tri, Pos).Marqueur = Trim(Marqueur)
        TableEventH(Mes, Tri, Pos).Détails = Trim(Détails)
        ' Unlike the Val conversions, Convert.ToByte throws on empty text, on non-integer text and
        ' on values outside 0–255.
        TableEventH(Mes, Tri, Pos).Répet = Convert.ToByte(Rép)

        Grid2.AutoRedraw = True
        TableEventH(Mes, Tri, Pos).Tonalité = Trim(Tonalité)
        TableEventH(Mes, Tri, Pos).Accord = Trim(Accord)
        TableEventH(Mes, Tri, Pos).Gamme = Trim(Gamme)
        TableEventH(Mes, Tri, Pos).Mode = Trim(Mode)
        ' An empty or non-numeric degree becomes 0 through Val.
        TableEventH(Mes, Tri, Pos).Degré = CInt(Val(Degré))

    End Sub

    ''' <summary>
    ''' Scrolls Grid2 so that the cell in the active row and the given column is on screen.
    ''' </summary>
    Private Sub AssurerVisibilitéCelluleGrid2(
       ByVal Col_Active As Integer)

        Dim LigneActive As Integer = Grid2.ActiveCell.Row
        Grid2.Cell(LigneActive, Col_Active).EnsureVisible()

    End Sub

    Private Sub NouveauAvecSignatireToolStripMenuItem_Click(sender As Object, e As EventArgs)
        ' Retour and RetourSTR are form-level values; the reset runs only when Retour is exactly
        ' "OK".
        If Retour = "OK" Then Nouv(RetourSTR)
    End Sub

    ''' <summary>
    ''' Rebuilds a blank project for the time signature text RetourSTR1, for example "4/4" from
    ''' NouvPourOuvrir. Every view is cleared first, then Construction rebuilds the grid, and only
    ''' after that are the defaults and the last-chord bookkeeping read back from the new grid.
    ''' </summary>
    Sub Nouv(RetourSTR1 As String)

        Dim I As Integer
        Dim j As Integer
        ' Progress marker, set to 3 and 4 as the reset advances; only the French error message
        ' shows it.
        Dim locIdx_Err As Integer = 0

        Try

            ' Five piano rolls, indexes 0 to 4, each emptied of notes, layers and curves.
            For I = 0 To 4
                listPIANOROLL(I).Clear_Notes()
                listPIANOROLL(I).Init_BarrOut()
                listPIANOROLL(I).Clear_AllLayers()
                listPIANOROLL(I).Init_ControlSys()
                listPIANOROLL(I).Clear_Courbes()
                listPIANOROLL(I).Nouv_CalquesMIDI()
                listPIANOROLL(I).Nouv_GridAssist1()
            Next

            Automation1.Clear_Courbes()

            locIdx_Err = 3

            Automation1.Init_ControlSys()

            locIdx_Err = 4
            ' Each of the seven automation curve tabs returns to its first entry.
            For I = 0 To 6
                Automation1.TabCourbes(I).Visible = False
                Automation1.TabCourbes(I).SelectedIndex = 0
                Automation1.TabCourbes(I).Visible = True
            Next

            Drums.FocusSurA()

            ' Twelve mixer tracks are reset to volume 100, mute box checked and slider enabled.
            For I = 0 To 11
                Mix.PisteVolume(I).Value = 100 'sliders
                Mix.muteVolume(I).Checked = True
                Mix.PisteVolume(I).Enabled = True
            Next

            ' The click handler is detached while Checked is cleared, and reattached right after.
            RemoveHandler Mix.AutorisVol.MouseClick, AddressOf Mix.AutorisVol_MouseClick
            Mix.AutorisVol.Checked = False
            AddHandler Mix.AutorisVol.MouseClick, AddressOf Mix.AutorisVol_MouseClick
            Mix.VolumesEnabled(False)

            ' Setting Checked raises CheckedChanged, so the handler is detached to keep
            ' AutresV_CheckedChanged from running mid-reset; AutresV_False applies the off state
            ' directly.
            RemoveHandler Mix.AutresV.CheckedChanged, AddressOf Mix.AutresV_CheckedChanged
            Mix.AutresV.Checked = False
            Mix.AutresV.Enabled = False
            Mix.Send.Enabled = False
            Mix.VolumesEnabled(False)
            Mix.AutresV_False()
            AddHandler Mix.AutresV.CheckedChanged, AddressOf Mix.AutresV_CheckedChanged

            ' Redraw stays off through the bulk clearing and is restored before Refresh below.
            Grid2.AutoRedraw = False

            Grid2.Range(0, 0, Grid2.Rows - 1, Grid2.Cols - 1).ClearAll()
            Grid2.Range(0, 0, Grid2.Rows - 1, Grid2.Cols - 1).ClearFormat()
            Grid2.Range(0, 0, Grid2.Rows - 1, Grid2.Cols - 1).ClearText()

            ' Suppression des textes de la grid2 et de ses couleurs de fond

            For I = 0 To Grid2.Rows - 1
                For j = 0 To Grid2.Cols - 1
                    Grid2.Cell(I, j).Text = ""
                Next
            Next

            ' Row 0 becomes a locked header in black on beige.
            For I = 0 To Grid2.Cols - 1
                Grid2.Cell(0, I).BackColor = Color.Beige
                Grid2.Cell(0, I).ForeColor = Color.Black
                Grid2.Cell(0, I).Locked = True
            Next

            For I = 0 To Grid2.Cols - 1
                Grid2.Column(I).Locked = True
            Next

            ' Every row from 1 down gets a white background; the header row keeps its beige.
            Grid2.Range(1, 0, Grid2.Rows - 1, Grid2.Cols - 1).BackColor = Color.White

            Grid2.AutoRedraw = True
            Grid2.Refresh()

            ' Both calls receive the same trimmed time signature text.
            Maj_TAccents(Trim(RetourSTR1))
            Construction(Trim(RetourSTR1), 2)

            ComboBox1.SelectedIndex = 7
            ComboBox2.SelectedIndex = 7

            ComboBox23.SelectedIndex = 0
            ComboBox6.SelectedIndex = 0
            ComboBox4.SelectedIndex = 0
            ComboBox3.SelectedIndex = 0
            Répéter.Checked = False

            Init_Fichier()

            Grid2.LeftCol = 1

            AffTona()

            'Variables initialisées
            'speed-tempo-instruments
            INIT_Pistes()
            INIT_Specific()
            Drums.Refresh_Drums_Init()

            Maj_DelockCell()
            Grid2.Refresh()

            ForçageAccordBase()

            ' Rien de l'ancien projet : plage sur l'accord de départ, répétition de son dernier
            ' accord et annulations.
            Début.Value = 1
            Terme.Value = 1
            ' Read after Construction and ForçageAccordBase, so the last chord column and its
            ' repeat text come from the new grid, not the old project.
            ColAncienDerAcc = Det_NumDerAccord()
            ReptAncienDerAcc = Trim(Grid2.Cell(LigneRépetGrid2, ColAncienDerAcc).Text)
            PileAnnulation.Clear()

            VoicingView_Clear()

            SplitContainer7.SplitterDistance = 578
            ' Grid2 is sized to the splitter distance just set; Init_IHM sets the same value
            ' again.
            Grid2.Width = SplitContainer7.SplitterDistance

            Init_IHM()

            Maj_VueNotes()

        Catch ex As Exception

            ' The French text includes locIdx_Err, the English one does not. After the dialog, End
            ' terminates the whole application, so a failure here never returns to the caller.
            If LangueIHM = "fr" Then
                MessageHV.PTitre = "Avertissement"
                MessageHV.PContenuMess = "Erreur interne : procédure 'Nouv' : " & "LIGNE = " & locIdx_Err.ToString & "Message : " & ex.Message
                MessageHV.PTypBouton = "OK"
            Else
                MessageHV.PTitre = "Warning"
                MessageHV.PContenuMess = "Erreur interne : procédure 'Nouv' : " & ex.Message
                MessageHV.PTypBouton = "OK"
            End If
            Cacher_FormTransparents()
            MessageHV.ShowDialog()
            End

        End Try

    End Sub

    ''' <summary>
    ''' Fixes splitter layout and panel visibility. Largeur_ZoomGrid2 is set to 27 so that
    ''' ZoomPlusGrid2 steps it to 90, giving every grid column except column 0 a width of 90.
    ''' </summary>
    Sub Init_IHM()
        ' initialisation de l'IHM de Interprétateur

        SplitContainer7.SplitterDistance = 578
        SplitContainer2.SplitterDistance = 550
        SplitContainer2.Panel2.Visible = True
        Panel2.Visible = False

        Largeur_ZoomGrid2 = 27
        ZoomPlusGrid2()

    End Sub

    ''' <summary>
    ''' The MIDI output is closed before the reset and reopened after it; IsOpen is checked both
    ''' times, so the port is only toggled when needed. Errors inside Nouv end the application in
    ''' Nouv's own handler, so this Catch sees failures from the MIDI port and the grid clearing.
    ''' </summary>
    Public Sub NouvPourOuvrir()

        'utilisée uniquement par 'click' OUVRIR dans 2 cas :
        '   - nouveau travail complet chargé (Ouvrir - fichier PG1)
        '   - Départ d'Interprétateur, qui à ce moment-là est déjà vierge.

        Dim I As Integer

        Try

            Dim SortieOuverte As Boolean

            SortieOuverte = SortieMidi(ChoixSortieMidi).IsOpen 'False si Midi dévalidé via LocalOff
            If SortieOuverte Then SortieMidi(ChoixSortieMidi).Close()

            Grid2.AutoRedraw = False

            ' Columns are unlocked for the clear and locked again right after.
            For I = 0 To Grid2.Cols - 1
                Grid2.Column(I).Locked = False
            Next

            Grid2.Range(0, 0, Grid2.Rows - 1, Grid2.Cols - 1).ClearAll()
            Grid2.Range(0, 0, Grid2.Rows - 1, Grid2.Cols - 1).ClearFormat()
            Grid2.Range(0, 0, Grid2.Rows - 1, Grid2.Cols - 1).ClearText()

            For I = 0 To Grid2.Cols - 1
                Grid2.Column(I).Locked = True
            Next
            Grid2.Refresh()

            Grid2.AutoRedraw = True
            Grid2.LeftCol = 1

            Nouv("4/4")

            ' Notes and bars of the five piano rolls are cleared once more after Nouv has
            ' finished.
            For I = 0 To 4
                listPIANOROLL(I).Clear_Notes() 'grille de points musicaux
                listPIANOROLL(I).Init_BarrOut()
            Next

            SortieOuverte = SortieMidi(ChoixSortieMidi).IsOpen 'False si Midi dévalidé via LocalOff
            If SortieOuverte = False Then SortieMidi(ChoixSortieMidi).Open()


        Catch ex As Exception

            ' The output name is shown so the user can tell which port failed; unlike Nouv, this
            ' handler lets the application go on.
            Dim NomSortie As String = SortieMidi(ChoixSortieMidi).Name
            If LangueIHM = "fr" Then
                MessageHV.PTitre = "Avertissement"
                MessageHV.PContenuMess = "Alarme : procédure 'NouvPourOuvrir' : l'interface MIDI pourrait être occupée par une autre application." & vbCrLf & "- choisissez une autre sortie MIDI (" & NomSortie & ")" & vbCrLf & "- ou une autre application MIDI pourrait être présente : libérez cette application ou mettez la en tâche de fond," & vbCrLf & "- ou redémarrez votre PC." & vbCrLf & ex.Message
                MessageHV.PTypBouton = "OK"
            Else
                MessageHV.PTitre = "Warning"
                MessageHV.PContenuMess = "Alarme : procédure 'NouvPourOuvrir' : " & " MIDI interface could be occupied by another application." & vbCrLf & "- choose another MIDI output," & "(" & NomSortie & ")" & vbCrLf & "- or another MIDI application might be present: release this application or put it in the background," & vbCrLf & "- or reboot your PC." & vbCrLf & ex.Message
                MessageHV.PTypBouton = "OK"
            End If
            Cacher_FormTransparents()
            MessageHV.ShowDialog()

        End Try

    End Sub

    ''' <summary>
    ''' Copies chord names back into the chord buttons unless a load is under way. TabTons is flat,
    ''' seven per row: I = 2, J = 3 gives K = 3 + 7 × 2 = 17. The loop bounds come from
    ''' TableCoursAcc, while the text comes from S_TableCoursAcc.
    ''' </summary>
    Sub Restit_CoursAcc()
        'Reconstruction de la grid
        Dim I As Integer
        Dim J As Integer
        Dim NbTon As Integer = 7
        Dim K As Integer

        If Not EnChargement Then

            For I = 0 To UBound(TableCoursAcc)
                For J = 0 To UBound(TableCoursAcc, 2)
                    K = J + NbTon * I
                    TabTons.Item(K).Text = S_TableCoursAcc(I, J).Accord
                Next
            Next

            ' Five cadence buttons, filled from S_CAD_TableCoursAcc.
            For I = 0 To 4
                TabCad.Item(I).Text = S_CAD_TableCoursAcc(I).Accord
            Next

        End If

        ' Refresh runs even when the copy was skipped during loading.
        Refresh()

    End Sub
    ''' <summary>
    ''' Turns the degree text of cadence button Ind into an index. In Cadence_Mixte mode, "V" and
    ''' "IV" go through Det_IndexDegré, "VI" and "III" through Det_IndexDegréMin, and any other text
    ''' gives -1. Other modes pass every text to Det_IndexDegré.
    ''' </summary>
    Function Det_IndexCadAccCours(ByVal Ind As Integer) As Integer

        Dim Result As Integer

        Dim Txt As String = TabCadDegrés(Ind).Text

        If Cad_OrigineAccord = Modes.Cadence_Mixte Then
            Select Case Trim(Txt)
                Case "V", "IV"
                    Result = Det_IndexDegré(Txt)
                Case "VI", "III"
                    Result = Det_IndexDegréMin(Txt)
                Case Else
                    Result = -1
            End Select
        Else
            Result = Det_IndexDegré(Txt)
        End If

        Return Result

    End Function

    ''' <summary>
    ''' Runs only when Langue is "fr". It rewrites the row 1 chord text of every column from 1
    ''' onward through TradAcc_AnglLat, and leaves empty cells and column 0 untouched.
    ''' </summary>
    Private Sub TradGrid2_Latin()

        If Langue = "fr" Then

            Dim I As Integer
            Dim j As Integer

            Dim Accord As String
            Dim Accord_Tradust As String

            For I = 1 To Grid2.Cols - 1

                Accord = Trim(Grid2.Cell(1, I).Text)

                If Trim(Accord) <> "" Then
                    If InStr(Accord, "/") = 0 Then
                        Accord_Tradust = TradAcc_AnglLat(Accord)
                        Grid2.Cell(1, I).Text = Trim(Accord_Tradust)
                    Else
                        ' Each part around "/" is converted and followed by " / ". For "C/E" the
                        ' result ends in " / "; Trim leaves a trailing "/", and Mid drops that
                        ' last character before a final Trim.
                        Dim Tab_Acc() As String = Split(Trim(Accord), "/")
                        Accord_Tradust = ""
                        For j = 0 To UBound(Tab_Acc)
                            Accord_Tradust = Accord_Tradust + TradAcc_AnglLat(Tab_Acc(j)) + " / "
                        Next
                        Accord_Tradust = Mid(Trim(Accord_Tradust), 1, Len(Trim(Accord_Tradust)) - 1)
                        Grid2.Cell(1, I).Text = Trim(Accord_Tradust)
                    End If
                End If

            Next
        End If

    End Sub
    ''' <summary>
    ''' Mirror of TradGrid2_Latin: runs only when Langue is "en" and uses TradAcc_LatAngl2 on each
    ''' row 1 chord, with the same handling of slash chords.
    ''' </summary>
    Private Sub TradGrid2_Angl()

        If Langue = "en" Then

            Dim I As Integer
            Dim j As Integer

            Dim Accord As String
            Dim Accord_Tradust As String

            For I = 1 To Grid2.Cols - 1

                Accord = Trim(Grid2.Cell(1, I).Text)

                If Trim(Accord) <> "" Then
                    If InStr(Accord, "/") = 0 Then
                        Accord_Tradust = TradAcc_LatAngl2(Accord)
                        Grid2.Cell(1, I).Text = Trim(Accord_Tradust)
                    Else
                        Dim Tab_Acc() As String = Split(Trim(Accord), "/")
                        Accord_Tradust = ""
                        For j = 0 To UBound(Tab_Acc)
                            Accord_Tradust = Accord_Tradust + TradAcc_LatAngl2(Tab_Acc(j)) + " / "
                        Next
                        Accord_Tradust = Mid(Trim(Accord_Tradust), 1, Len(Trim(Accord_Tradust)) - 1)
                        Grid2.Cell(1, I).Text = Trim(Accord_Tradust)
                    End If
                End If

            Next
        End If

    End Sub

    Public Sub Maj_Grilles()
        'MAJ des lignes Tonalité et Accord 

        Dim I As Integer
        Dim j As Integer
        Dim K As Integer

        Dim Ligne As Integer
        Dim Valeur As String
        Dim Tab_Tonalité() As String

        Grid2.AutoRedraw = False

        j = 1
        K = 1

        For I = 0 To NbMesuresGrid2

            Ligne = TableEventH(I, j, K).Ligne

            If Ligne = 1 Then
                Entrée_Tonalité = TableEventH(I, j, K).Tonalité
            End If

            If Ligne <> -1 Then

                If Trim(TableEventH(I, j, K).Marqueur) <> "" Then
                    Grid2.AutoRedraw = False
                    ' The cell is unlocked long enough to style it, then locked again before its
                    ' text is set.
                    Grid2.Cell(LigneMarqueurGrid2, I).Locked = False
                    Grid2.Cell(LigneMarqueurGrid2, I).BackColor = Color.AliceBlue
                    Grid2.Cell(LigneMarqueurGrid2, I).ForeColor = Color.Red
                    Grid2.Cell(LigneMarqueurGrid2, I).Locked = True
                    Grid2.Cell(LigneMarqueurGrid2, I).Text = Trim(TableEventH(I, j, K).Marqueur)
                    Grid2.Cell(LigneMarqueurGrid2, I).SetFocus()
                End If

                'Maj de la ligne Tonalité
                Valeur = TableEventH(I, j, K).Tonalité
                ' Colours are keyed on the first space-separated token of the tonality after
                ' Det_RelativeMajeure2, so row 2 and the scale row share the key colour.
                Valeur = Det_RelativeMajeure2(Valeur)

                Tab_Tonalité = Split(Valeur, " ")
                Grid2.Cell(2, I).BackColor = DicoCouleur(Trim(Tab_Tonalité(0)))
                Grid2.Cell(2, I).ForeColor = DicoCouleurLettre(Tab_Tonalité(0))
                Grid2.Cell(2, I).Alignment = AlignmentEnum.CenterCenter
                Grid2.Cell(LigneGammeGrid2, I).Alignment = AlignmentEnum.CenterCenter

                ' Row 2 shows the chord text, and the scale row shows the scale, both passed
                ' through TradEventHLat.
                Grid2.Cell(2, I).Text = TradEventHLat(Trim(TableEventH(I, j, K).Accord))
                Grid2.Cell(LigneGammeGrid2, I).Text = TradEventHLat(Trim(TableEventH(I, j, K).Gamme))

                'Traitement de la tonalité
                Grid2.AutoRedraw = False
                ' This repeats the colour computation above with the same input, so row 2 gets the
                ' same colours again.
                Valeur = TableEventH(I, j, K).Tonalité

                Valeur = Det_RelativeMajeure2(Valeur)
                Tab_Tonalité = Split(Valeur, " ")
                Grid2.Cell(2, I).BackColor = DicoCouleur(Trim(Tab_Tonalité(0)))
                Grid2.Cell(2, I).ForeColor = DicoCouleurLettre(Tab_Tonalité(0))

                'Traitement de la gamme
                Grid2.Cell(LigneGammeGrid2, I).BackColor = DicoCouleur(Trim(Tab_Tonalité(0)))
                Grid2.Cell(LigneGammeGrid2, I).ForeColor = DicoCouleurLettre(Tab_Tonalité(0))

                ' Column 1 is overridden to yellow on red in both rows, whatever its tonality.
                If I = 1 Then 'MODE FORCÉ
                    Grid2.Cell(2, I).BackColor = Color.Red
                    Grid2.Cell(2, I).ForeColor = Color.Yellow
                    Grid2.Cell(LigneGammeGrid2, I).BackColor = Color.Red
                    Grid2.Cell(LigneGammeGrid2, I).ForeColor = Color.Yellow
                End If
                Grid2.AutoRedraw = True
                Grid2.Refresh()

                ' The repeat count is written in decimal, so a stored byte of 2 shows as "2".
                Grid2.Cell(LigneRépetGrid2, I).Text = Convert.ToString(TableEventH(I, j, K).Répet)
            End If

        Next I

        ' Column widths are reapplied from the current grid zoom, and the view returns to column
        ' 1.
        For I = 1 To Grid2.Cols - 1
            Grid2.Column(I).Width = Largeur_ZoomGrid2
        Next
        Grid2.LeftCol = 1
        Grid2.Cell(1, 1).SetFocus()
        Grid2.Refresh()
        Grid2.AutoRedraw = True
    End Sub

    ''' <summary>
    ''' Gives 2 when Dénominateur is 4 and 3 for any other value; for example, 8 gives 3.
    ''' </summary>
    Public Function Det_DivParBeat() As Integer

        Select Case Dénominateur
            Case 4
                Return 2
            Case Else
                Return 3
        End Select

    End Function

    ''' <summary>
    ''' Steps Largeur_Zoom up the ladder 18, 60, 100, 160; 160 and values off the ladder stay
    ''' unchanged.
    ''' </summary>
    Private Sub ZoomPlus()

        Select Case Largeur_Zoom
            Case 18
                Largeur_Zoom = 60
            Case 60
                Largeur_Zoom = 100
            Case 100
                Largeur_Zoom = 160
            Case 160
        End Select

    End Sub
    ''' <summary>
    ''' Steps Largeur_Zoom down the same ladder; 18 and values off the ladder stay unchanged.
    ''' </summary>
    Private Sub ZoomMoins()

        Select Case Largeur_Zoom
            Case 18
            Case 60
                Largeur_Zoom = 18
            Case 100
                Largeur_Zoom = 60
            Case 160
                Largeur_Zoom = 100
        End Select

    End Sub
    ''' <summary>
    ''' Ladder 27 → 90, 60 or 90 → 120, 120 → 160, 160 → 200, and 200 stays. Any other value applies
    ''' width 90 to the columns but leaves Largeur_ZoomGrid2 as it was. Column 0 keeps its own
    ''' width.
    ''' </summary>
    Private Sub ZoomPlusGrid2()
        Dim Largeur_ZoomGrid2_LOC As Integer

        Select Case Largeur_ZoomGrid2
            Case 27
                Largeur_ZoomGrid2_LOC = 90
                Largeur_ZoomGrid2 = 90
            Case 60, 90
                Largeur_ZoomGrid2_LOC = 120
                Largeur_ZoomGrid2 = 120
            Case 120
                Largeur_ZoomGrid2_LOC = 160
                Largeur_ZoomGrid2 = 160
            Case 160
                Largeur_ZoomGrid2_LOC = 200
                Largeur_ZoomGrid2 = 200
            Case 200
                Largeur_ZoomGrid2_LOC = Largeur_ZoomGrid2
            Case Else
                Largeur_ZoomGrid2_LOC = 90
        End Select

        Grid2.AutoRedraw = False

        Dim LeftCol As Integer

        ' LeftCol is saved and restored so that changing the widths does not move the horizontal
        ' scroll.
        LeftCol = Grid2.LeftCol

        For I = 1 To Grid2.Cols - 1
            Grid2.Column(I).Width = Largeur_ZoomGrid2_LOC
        Next
        Grid2.LeftCol = LeftCol

        Grid2.Refresh()
        Grid2.AutoRedraw = True
        AssurerVisibilitéCelluleGrid2(Grid2.ActiveCell.Col)

    End Sub
    ''' <summary>
    ''' Reverse ladder: 200 → 160, 160 → 120, 120 → 90, 60 or 90 → 27, and 27 stays. Other values
    ''' apply 90 without storing it.
    ''' </summary>
    Private Sub ZoomMoinsGrid2()
        Dim Largeur_ZoomGrid2_LOC As Integer

        Select Case Largeur_ZoomGrid2
            Case 27
                Largeur_ZoomGrid2_LOC = Largeur_ZoomGrid2
            Case 60, 90
                Largeur_ZoomGrid2_LOC = 27
                Largeur_ZoomGrid2 = 27
            Case 120
                Largeur_ZoomGrid2_LOC = 90
                Largeur_ZoomGrid2 = 90
            Case 160
                Largeur_ZoomGrid2_LOC = 120
                Largeur_ZoomGrid2 = 120
            Case 200
                Largeur_ZoomGrid2_LOC = 160
                Largeur_ZoomGrid2 = 160
            Case Else
                Largeur_ZoomGrid2_LOC = 90
        End Select

        Grid2.AutoRedraw = False

        Dim LeftCol As Integer

        LeftCol = Grid2.LeftCol

        For I = 1 To Grid2.Cols - 1
            Grid2.Column(I).Width = Largeur_ZoomGrid2_LOC
        Next
        Grid2.LeftCol = LeftCol
        Grid2.Refresh()
        Grid2.AutoRedraw = True
        AssurerVisibilitéCelluleGrid2(Grid2.ActiveCell.Col)

    End Sub
    Private Sub SplitContainer1_SplitterMoved(sender As Object, e As SplitterEventArgs)

    End Sub
    Private Sub SplitContainer3_SplitterMoved(sender As Object, e As SplitterEventArgs)

    End Sub
    Private Sub Button14_Click(sender As Object, e As EventArgs)

        Select Case EtatSplit3
            Case "SansDétail"
            Case "Détails"
            Case "SansGrid3"
            Case Else
                Exit Sub
        End Select

    End Sub
    Private Sub Button2_Click_2(sender As Object, e As EventArgs)
        ' The active column is brought into view before the width change, and ZoomMoinsGrid2 does
        ' it again after.
        AssurerVisibilitéCelluleGrid2(Grid2.ActiveCell.Col)
        ZoomMoinsGrid2()

    End Sub

    Private Sub Button1_Click_3(sender As Object, e As EventArgs)
        ' Same order as the zoom-out button: visibility first, then ZoomPlusGrid2, which ensures
        ' visibility once more.
        AssurerVisibilitéCelluleGrid2(Grid2.ActiveCell.Col)
        ZoomPlusGrid2()

    End Sub

    Private Sub SplitContainer9_SplitterMoved(sender As Object, e As SplitterEventArgs)

    End Sub

    ''' <summary>
    ''' Searches the whole of TableEventH for the first entry whose Ligne matches, scanning bar,
    ''' then sub-beat, then position, and returns "" when none does. Str puts a leading space before
    ''' non-negative numbers, and Trim removes only the outer one, so bar 3, sub-beat 1, position 2
    ''' gives "3- 1- 2".
    ''' </summary>
    Public Function Det_Index_De_Ligne(ByVal ligne As Integer) As String

        Dim Emplacement As String = ""
        Dim Mes As Integer
        Dim Tri As Integer
        Dim Pos As Integer
        Dim Trouvé As Boolean = False

        For Mes = 0 To UBound(TableEventH)
            For Tri = 0 To UBound(TableEventH, 2)
                For Pos = 0 To UBound(TableEventH, 3)
                    If TableEventH(Mes, Tri, Pos).Ligne = ligne Then
                        Emplacement = Trim(Str(Mes) & "-" & Str(Tri) & "-" & Str(Pos))
                        Trouvé = True
                        Exit For
                    End If
                Next
                ' The Trouvé checks carry the exit out of each enclosing loop, so the first match
                ' wins.
                If Trouvé Then
                    Exit For
                End If
            Next
            If Trouvé Then
                Exit For
            End If
        Next

        Return Emplacement

    End Function

    ''' <summary>
    ''' Checks 21 chord slots, mapping each index to a column with Det_IndexDegré2 and to a row with
    ''' Det_LigneTableGlobale. It returns the chord of the last marked slot found, or "" if none is
    ''' marked.
    ''' </summary>
    Public Function Det_ValCelluleMarquée() As String

        Dim TxCell As String = ""
        Dim I As Integer

        For I = 0 To 20

            Dim J As Integer = Det_IndexDegré2(I)
            Dim K As Integer = Det_LigneTableGlobale(I)

            If TableCoursAcc(K, J).Marqué Then
                TxCell = TableCoursAcc(K, J).Accord
            End If

        Next

        Return TxCell
    End Function
    ''' <summary>
    ''' "-1" maps to voice index 0. Other text goes through Val and CInt, so "2" gives 2,
    ''' non-numeric text gives 0, and "3.7" rounds to 4.
    ''' </summary>
    Private Function IndexVoix(
        ByVal Voix As String) As Integer

        Select Case Voix
            Case "-1"
                Return 0
            Case Else
                Return CInt(Val(Voix))
        End Select

    End Function
End Class
