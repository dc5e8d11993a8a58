' Loads a saved project into the form. Ouvrir takes a file name from the dialog or from a name
' passed in, reads the file line by line through ReadLine, and dispatches each comma-separated
' line on its first field. That fills the settings, Grid2 cells, track controls, zones, events,
' piano rolls and drums. It then rebuilds the grids and gives chord, scale and marker lists to the
' five piano rolls, the automation view and the drums before they refresh. EnChargement stays True
' and Grid2 redraw stays off for the whole load, and any exception shows a message in the
' interface language and closes file number 1. The per-track MAJ_ helpers apply
' semicolon-separated lists of 42 values, and the remaining helpers parse custom motifs, notes,
' cadence settings and the shown key.
Imports System.IO.MemoryStream
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Windows.Forms.DataVisualization.Charting
Imports Midi

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Sub Ouvrir()

        Dim LigneInstr As Integer
        Dim i, j As Integer
        Dim NumeroZoneEvenH, NumZone As Integer
        Dim NumRoll As Integer = 0
        Dim Line As String
        Dim LineComp() As String
        Dim Réglage() As String
        Dim FichierObjet As System.IO.FileInfo


        ' EnChargement stays True until reading and grid rebuilding are done; both the normal path
        ' and the Catch set it back to False.
        EnChargement = True

        ' Redraw of Grid2 is off while many cells are written; it is turned back on at the end, or
        ' in the Catch.
        Grid2.AutoRedraw = False

        Try

            OpenFileDialog1.FilterIndex = 2
            OpenFileDialog1.InitialDirectory = CheminFichierOuvrir
            OpenFileDialog1.FileName = ""
            OpenFileDialog1.Filter = "HyperArp Files (*.zic4)|*.zic4"
            FichierOuvrir = ""

            ' A file given at start (FichierEntréSurClic, set for Ouvrir2) is opened without the dialog.
            If FichierEntréSurClic <> "" OrElse OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                Cursor.Current = Cursors.WaitCursor

                FichierOuvrir = If(FichierEntréSurClic <> "", FichierEntréSurClic, OpenFileDialog1.FileName) 'RECUPERE LE NOM DU FICHIER AVEC SON CHEMIN

                CheminFichierOuvrir = FichierOuvrir   'RECUPERE LE NOM DU FICHIER AVEC SON CHEMIN

                ' Dir returns the name without its folder, which becomes the window title; it is
                ' empty when the file is not found.
                NomFichier = Dir(FichierOuvrir, FileAttribute.Normal)

                ' A missing file skips all reading, but the grid and view refreshes below still
                ' run.
                If My.Computer.FileSystem.FileExists(FichierOuvrir) = True Then
                    FichierObjet = My.Computer.FileSystem.GetFileInfo(FichierOuvrir)
                    CheminFichierOuvrir = FichierObjet.DirectoryName
                    CheminFichierEnreg = CheminFichierOuvrir
                    FichierEnreg = FichierOuvrir
                    IndicateurEnreg = True
                    Me.Text = NomFichier

                    ' Called after the paths are recorded and before the first line is read, so
                    ' every value from the file is applied after it has run.
                    NouvPourOuvrir()

                    ' File number 1 is shared with ReadLine, which reads from it, and with the
                    ' FileClose in the Catch.
                    FileOpen(1, FichierOuvrir, OpenMode.Input)

                    While (Not EOF(1))

                        ' ReadLine drops the first and last character, so the record key lands in
                        ' field 0 of the comma split.
                        Line = ReadLine()

                        LineComp = Line.Split(New Char() {","c})

                        ' Keys are compared after Trim, and a key with no matching Case leaves the
                        ' line without effect. Several keys accept both an accented and a plain
                        ' spelling.
                        Select Case (Trim(LineComp(0)))

                            Case "ListSyst"

                                For i = 0 To UBound(LineComp)

                                    ' Split with no argument splits on whitespace, so "Tempo 120"
                                    ' gives Réglage(0) = "Tempo" and Réglage(1) = "120". Field 0 is the
                                    ' key itself and is matched and ignored below.
                                    Réglage = LineComp(i).Split()

                                    Select Case Réglage(0)
                                        Case "ListSyst"

                                        Case "Tempo"

                                            ' Convert.ToInt16 throws on text that is not a number,
                                            ' which ends the load through the Catch and keeps what
                                            ' was already applied.
                                            Tempo.Value = Convert.ToInt16(Réglage(1))

                                        ' Métrique is matched, but its value is not applied.
                                        Case "Métrique"

                                        Case "Début", "Debut"
                                            Début.Value = Convert.ToInt16(Réglage(1))

                                        Case "Fin"
                                            Terme.Value = Convert.ToInt16(Réglage(1))

                                        Case "Répéter", "Repeter"
                                            Répéter.Checked = Convert.ToBoolean(Réglage(1))

                                        Case "TopRow"
                                            listPIANOROLL(0).PTopRow = Convert.ToInt32(Réglage(1))

                                        ' True selects RadioButton4 and clears RadioButton3, False
                                        ' does the reverse, and Accent1_3 follows the same value.
                                        Case "Accent"
                                            If Convert.ToBoolean(Réglage(1)) Then
                                                Accent1_3 = True
                                                RadioButton4.Checked = True
                                                RadioButton3.Checked = False
                                            Else
                                                Accent1_3 = False
                                                RadioButton4.Checked = False
                                                RadioButton3.Checked = True
                                            End If

                                    End Select

                                Next i

                            ' For the Grid2 lists, field i goes to column i of a fixed row, so
                            ' column 0 is never written; "ListMarq,A,B" puts A in column 1 and B
                            ' in column 2.
                            Case "ListMarq"
                                For i = 1 To UBound(LineComp)
                                    Grid2.Cell(LigneMarqueurGrid2, i).Text = LineComp(i)
                                Next i

                            Case "ListChiffAcc"
                                For i = 1 To UBound(LineComp)
                                    Grid2.Cell(2, i).Text = LineComp(i)
                                Next i

                            Case "ListRépet", "ListRepet"
                                For i = 1 To UBound(LineComp)
                                    Grid2.Cell(LigneRépetGrid2, i).Text = LineComp(i)
                                Next i

                            Case "ListMagnétos", "ListMagnetos"
                                For i = 1 To UBound(LineComp)
                                    ' With a string and a number, + adds numerically after VB
                                    ' converts the text, so a stored "2" gives 6. The column
                                    ' number is passed as both of the first two arguments.
                                    ChoixVariationGrid2(i, i, CInt(LineComp(i) + 4))
                                Next i

                            Case "ListRacines"
                                For i = 1 To UBound(LineComp)
                                    Grid2.Cell(LigneRacineGrid2, i).Text = LineComp(i)
                                Next i

                            Case "ListMute"
                                For i = 1 To UBound(LineComp)
                                    ' Track controls are zero-based, so field i sets track i - 1:
                                    ' the first value after the key sets track 0.
                                    ' Convert.ToBoolean takes "True" or "False" text and throws on
                                    ' anything else.
                                    PisteMute(i - 1).Checked = Convert.ToBoolean(LineComp(i))
                                Next i


                            Case "ListVolume"
                                For i = 1 To UBound(LineComp)
                                Next i

                            Case "ListPRG"
                                For i = 1 To UBound(LineComp)
                                    PistePRG(i - 1).SelectedIndex = Convert.ToInt16(LineComp(i))
                                Next i

                            Case "ListMotifs"
                                For i = 1 To UBound(LineComp)
                                    PisteMotif(i - 1).SelectedIndex = Convert.ToInt16(LineComp(i))
                                Next i

                            Case "ListDurées", "ListDurees"
                                For i = 1 To UBound(LineComp)
                                    PisteDurée(i - 1).SelectedIndex = Convert.ToInt16(LineComp(i))
                                Next i

                            Case "ListOctaves"
                                For i = 1 To UBound(LineComp)
                                    PisteOctave(i - 1).SelectedIndex = Convert.ToInt16(LineComp(i))
                                Next i

                            Case "ListDyn"
                                For i = 1 To UBound(LineComp)
                                    PisteDyn(i - 1).SelectedIndex = Convert.ToInt16(LineComp(i))
                                Next i


                            Case "ListSouches"
                                For i = 1 To UBound(LineComp)
                                    PisteSouche(i - 1).SelectedIndex = Convert.ToInt16(LineComp(i))
                                Next i

                            Case "ListRetards"
                                For i = 1 To UBound(LineComp)
                                    PisteRetard(i - 1).SelectedIndex = Convert.ToInt16(LineComp(i))
                                Next i

                            Case "ListDelay"
                                For i = 1 To UBound(LineComp)
                                    PisteDelay(i - 1).Checked = Convert.ToBoolean(LineComp(i))
                                Next i

                            Case "ListDébutSouche"
                                For i = 1 To UBound(LineComp)
                                    PisteDébut(i - 1).Checked = Convert.ToBoolean(LineComp(i))
                                Next i

                            Case "ListRadio1"
                                For i = 1 To UBound(LineComp)
                                    PisteRadio1(i - 1).Checked = Convert.ToBoolean(LineComp(i))
                                Next i

                            Case "ListRadio2"
                                For i = 1 To UBound(LineComp)
                                    PisteRadio2(i - 1).Checked = Convert.ToBoolean(LineComp(i))
                                Next i

                            Case "ListRadio3"
                                For i = 1 To UBound(LineComp)
                                    PisteRadio3(i - 1).Checked = Convert.ToBoolean(LineComp(i))
                                Next i


                            Case "ListSpecific"
                                ' Val returns 0 for text that is not a number instead of throwing.
                                LigneInstr = Val(LineComp(1))
                                ' Only a line with at least one entry after the instrument number
                                ' is passed on, and MAJ_Specific splits the whole line again
                                ' itself.
                                If UBound(LineComp) >= 2 Then
                                    MAJ_Specific(Line)
                                End If


                            Case "EventH"

                                For i = 1 To UBound(LineComp)
                                    ' Field 1 is the zone number, and fields 2 to 11 fill the
                                    ' entry at TableEventH(zone, 1, 1). Gamme receives the same
                                    ' text as Mode.
                                    NumeroZoneEvenH = Val(LineComp(1))
                                    With TableEventH(NumeroZoneEvenH, 1, 1)
                                        .Ligne = Val(LineComp(2))
                                        .Position = LineComp(3)
                                        .Marqueur = LineComp(4)
                                        .Tonalité = LineComp(5)
                                        .Accord = LineComp(6)
                                        .Mode = LineComp(7)
                                        .Gamme = .Mode
                                        .Degré = Val(LineComp(8))
                                        .NumAcc = Val(LineComp(9))
                                        .NumMagnéto = Val(LineComp(10))
                                        ' Convert.ToByte throws for text outside 0 to 255, which
                                        ' ends the load through the Catch.
                                        .Répet = Convert.ToByte(LineComp(11))
                                    End With
                                Next i

                            Case "Zone"


                                For i = 1 To UBound(LineComp)
                                    ' Field 1 selects the TZone entry. Fields 7 and 8 become True
                                    ' for any nonzero number, so "0" gives False and "1" or "2"
                                    ' gives True.
                                    NumZone = Val(LineComp(1))
                                    With TZone(NumZone)
                                        .DébutZ = LineComp(2)
                                        .TermeZ = LineComp(3)
                                        .NoteRacine = Val(LineComp(4))
                                        .Racine = LineComp(5)
                                        .OctaveRacine = Val(LineComp(6))
                                        .OctavePlus1 = Not (Val(LineComp(7)) = 0)
                                        .OctaveMoins1 = Not (Val(LineComp(8)) = 0)
                                        .VoixAsso_OctaveMoins1 = LineComp(9)
                                        .VoixAsso_OctavePlus1 = LineComp(10)
                                        .ComboVoixAInd = Val(LineComp(11))
                                        .ComboVoixBInd = Val(LineComp(12))
                                        .CombiVoixInd = Val(LineComp(12))

                                    End With
                                Next i

                            Case "Notes"
                                ' Une ligne par piano roll, dans l'ordre 0 à 4.
                                listPIANOROLL(NumRoll).Charger_Notes(Line)
                                ' NumRoll is advanced only here, so the number of Notes lines
                                ' already read picks the roll for the next one.
                                NumRoll += 1

                            Case "Drums"
                                ' The whole line, key included, is handed to the drum view to
                                ' parse.
                                Drums.Charger_Coups(Line)


                        End Select
                        ' Resets the split result before the next line is read.
                        ReDim LineComp(0)
                    End While
                    ' Closed here when reading succeeds; after a failure the Catch closes it.
                    FileClose(1)
                End If

            End If

            ' These steps run whether or not a file was chosen. After a cancel, FichierOuvrir is
            ' empty, and the title and the saved flag keep their values.
            If FichierOuvrir <> "" Then Me.Text = NomFichier
            ' Runs after reading, so the grid contents loaded from the file are in place before
            ' the rebuild.
            Maj_Grilles()
            ' Le dernier accord garde la répétition lue : Maj_Répétition la remet.
            ColAncienDerAcc = Det_NumDerAccord()
            ReptAncienDerAcc = Trim(Grid2.Cell(LigneRépetGrid2, ColAncienDerAcc).Text)
            Maj_Répétition()
            ' Lignes 4 à 10 : la variation de chaque accord, aucune pour une colonne vide.
            CtrlConsistVar()

            ' Cleared before the views below refresh.
            EnChargement = False

            If FichierOuvrir <> "" Then IndicateurEnreg = True

            Grid2.AutoRedraw = True
            Grid2.Refresh()

            ' Each of rolls 0 to 4 gets fresh chord and scale lists from the rebuilt grid, then
            ' redraws and updates its MIDI layers.
            For j = 0 To 4
                listPIANOROLL(j).PListAcc = Det_ListAcc()
                listPIANOROLL(j).PListGam = Det_ListGam()
                listPIANOROLL(j).F1_Refresh()
                listPIANOROLL(j).Maj_CalquesMIDI()
            Next j

            ' The automation view and the drums get the chord and marker lists from the loaded
            ' grid before they refresh.
            Automation1.PListAcc = Det_ListAcc()
            Automation1.PListMarq = Det_ListMarq()


            Automation1.F4_Refresh()

            Drums.PListAcc = Det_ListAcc()
            Drums.PListMarq = Det_ListMarq()


            Drums.F2_Refresh()


            Cursor.Current = Cursors.Default
        Catch ex As Exception
            ' The text follows LangueIHM, and any value other than "fr" gives the English text.
            If LangueIHM = "fr" Then
                MessageHV.PTitre = "Avertissement"
                MessageHV.PContenuMess = "Erreur interne : procédure Ouvrir : " & ex.Message
                MessageHV.PTypBouton = "OK"

            Else
                MessageHV.PTitre = "Warning"
                MessageHV.PContenuMess = "Internal Error : procédure Ouvrir : " & ex.Message
                MessageHV.PTypBouton = "OK"
            End If
            ' The transparent forms are hidden before the modal message is shown.
            Cacher_FormTransparents()

            MessageHV.ShowDialog()
            ' The file is refused: it is closed and no longer the project's file, and the window
            ' works on with what was read.
            FileClose(1)
            IndicateurEnreg = False
            Me.Text = "HyperArp"
            EnChargement = False
            Grid2.AutoRedraw = True
        End Try

    End Sub
    ''' <summary>
    ''' Reads "ListSpecific,instrument,symbol;row;col,...". Field 1 selects the MotifsPerso grid,
    ''' and each later field marks one cell. "*;3;5" writes "*" into row 3, column 5 and colours it
    ''' with Couleur_Notes, while "c;3;5" only colours it. Other symbols are ignored. A field with
    ''' fewer than three parts, or with a row or column that is not a number, throws.
    ''' </summary>
    Public Sub MAJ_Specific(Line As String)
        Dim No_Instrument, i, Ligne, Col As Integer
        Dim Symbole As String
        Dim LineComp() As String
        Dim Elements() As String


        LineComp = Line.Split(New Char() {","c})
        No_Instrument = CInt(LineComp(1))

        For i = 2 To UBound(LineComp)


            Elements = LineComp(i).Split(New Char() {";"c})
            Symbole = Elements(0)
            Ligne = CInt(Elements(1))
            Col = CInt(Elements(2))

            Select Case (Trim(Symbole))
                Case "*"
                    MotifsPerso(No_Instrument).Cell(Ligne, Col).Text = Trim(Symbole)
                    MotifsPerso(No_Instrument).Cell(Ligne, Col).BackColor = Couleur_Notes
                Case "c"
                    MotifsPerso(No_Instrument).Cell(Ligne, Col).BackColor = Couleur_Notes
            End Select

        Next

    End Sub


    ''' <summary>
    ''' Field 0 of the semicolon list is skipped, and fields 1 to 42 set tracks 0 to 41, so the list
    ''' needs at least 43 fields. ";True;False;..." mutes track 0 and unmutes track 1. The helpers
    ''' below use the same layout.
    ''' </summary>
    Public Sub MAJ_MUTE(listMUTE As String)

        Dim Mutes() As String
        Dim i As Integer

        Mutes = listMUTE.Split(New Char() {";"c})


        For i = 1 To 42

            PisteMute(i - 1).Checked = Convert.ToBoolean(Mutes(i))

        Next i


    End Sub


    ''' <summary>
    ''' Each value is a combo index for the track's program selector, read with Convert.ToInt16,
    ''' which throws on text that is not a number.
    ''' </summary>
    Public Sub Maj_PRG(listPRG As String)


        Dim PRG() As String
        Dim i As Integer

        PRG = listPRG.Split(New Char() {";"c})


        For i = 1 To 42

            PistePRG(i - 1).SelectedIndex = Convert.ToInt16(PRG(i))

        Next i


    End Sub

    ''' <summary>
    ''' Same layout as the mute list, with each value selecting the motif index of one track.
    ''' </summary>
    Public Sub MAJ_MOTIFS(listMOTIFS As String)


        Dim Motifs_index() As String
        Dim i As Integer

        Motifs_index = listMOTIFS.Split(New Char() {";"c})

        For i = 1 To 42

            PisteMotif(i - 1).SelectedIndex = Convert.ToInt16(Motifs_index(i))

        Next i


    End Sub


    ''' <summary>
    ''' Same layout, with each value selecting the octave index of one track.
    ''' </summary>
    Public Sub MAJ_OCT(listOCT As String)


        Dim Octaves() As String
        Dim i As Integer

        Octaves = listOCT.Split(New Char() {";"c})


        For i = 1 To 42

            PisteOctave(i - 1).SelectedIndex = Convert.ToInt16(Octaves(i))

        Next i


    End Sub

    ''' <summary>
    ''' Same layout, with each value selecting the duration index of one track.
    ''' </summary>
    Public Sub MAJ_DUREE(listDUREE As String)

        Dim Durees() As String
        Dim i As Integer

        Durees = listDUREE.Split(New Char() {";"c})


        For i = 1 To 42

            PisteDurée(i - 1).SelectedIndex = Convert.ToInt16(Durees(i))

        Next i


    End Sub

    ''' <summary>
    ''' Same layout, with each value selecting the dynamics index of one track.
    ''' </summary>
    Public Sub MAJ_DYN(listDYN As String)


        Dim Dyn() As String
        Dim i As Integer

        Dyn = listDYN.Split(New Char() {";"c})


        For i = 1 To 42

            PisteDyn(i - 1).SelectedIndex = Convert.ToInt16(Dyn(i))

        Next i


    End Sub


    ''' <summary>
    ''' A value of 1, 2 or 3 checks the matching radio button of the track. Any other number changes
    ''' nothing for that track, and CDbl throws on text that is not a number.
    ''' </summary>
    Public Sub MAJ_PAN(listPAN As String)


        Dim Pan() As String
        Dim i As Integer

        Pan = listPAN.Split(New Char() {";"c})


        For i = 1 To 42

            If CDbl(Pan(i)) = 1 Then PisteRadio1(i - 1).Checked = True
            If CDbl(Pan(i)) = 2 Then PisteRadio2(i - 1).Checked = True
            If CDbl(Pan(i)) = 3 Then PisteRadio3(i - 1).Checked = True

        Next i


    End Sub
    ''' <summary>
    ''' The key is fixed at "C Maj". Splitting on the space gives "C" and "Maj", and only "C" is
    ''' passed to AffTonaCours.
    ''' </summary>
    Public Sub AffTona()

        Dim Tona As String
        Dim Tona_Tab() As String

        Tona = "C Maj"

        Tona_Tab = Split(Trim(Tona), " ")

        AffTonaCours(Tona_Tab(0))

    End Sub

    ''' <summary>
    ''' Reads the next line of file 1 and returns it without its first and last character: a
    ''' 12-character line gives characters 2 to 11. A two-character line gives an empty string. A
    ''' shorter line asks Mid for a negative length, which throws.
    ''' </summary>
    Public Function ReadLine() As String
        Dim InputLine As String
        InputLine = LineInput(1)
        Return Mid(InputLine, 2, Len(InputLine) - 2)   'LE DEUX LIGNES SONT DUES AU CODE QUI INSERER TAB SEPARATEUR   COMPTE TENU DE LA LONGUEUR EN PARTANT DE DEUX POUR ELIMINER LE 1ER TAB
    End Function

    ''' <summary>
    ''' Positions holds three space-separated numbers used as the indices into TableNotesAccords: "1
    ''' 2 3" stores the trimmed Notes at (1, 2, 3). Val turns any non-numeric part into 0.
    ''' </summary>
    Private Sub Ouvrir_NOTES(Positions As String, Notes As String)

        Dim XY_Positions_0 As Integer
        Dim XY_Positions_1 As Integer
        Dim XY_Positions_2 As Integer

        Dim Notes_Tab() As String


        Notes_Tab = Split(Positions, " ")

        XY_Positions_0 = Val(Notes_Tab(0))
        XY_Positions_1 = Val(Notes_Tab(1))
        XY_Positions_2 = Val(Notes_Tab(2))

        TableNotesAccords(XY_Positions_0, XY_Positions_1, XY_Positions_2) = Trim(Notes)


    End Sub


    ''' <summary>
    ''' Intitulé selects the control that receives Valeur, and the index settings go through Val, so
    ''' text that is not a number selects index 0.
    ''' </summary>
    Private Sub Ouvrir_ONGLET_CADENCES(Intitulé As String, Valeur As String)
        Dim i As Integer
        Dim TabCadInter() As String

        Select Case (Intitulé)
            Case "Cadences_Majeures"
                ComboBox3.SelectedIndex = Val(Valeur)
            Case "Cadences_Mineures"
                ComboBox4.SelectedIndex = Val(Valeur)
            Case "TypAccord"
                ComboBox6.SelectedIndex = Val(Valeur)
            Case "Accords"

                ' The value is dash-separated, with one entry per TabCad box in order, so it must
                ' hold at least TabCad.Count entries. Each entry is shown after TradAcc_AnglLat.
                ' An empty entry hides both the box and its degree label: "C-F--G" hides the third
                ' pair.
                TabCadInter = Split(Valeur, "-")
                For i = 0 To TabCad.Count - 1
                    TabCad(i).Text = TradAcc_AnglLat(TabCadInter(i)) ' Valeur pour rafraichir la traduction en langue française
                    If Trim(TabCadInter(i)) = "" Then
                        TabCadDegrés(i).Visible = False
                        TabCad(i).Visible = False
                    End If
                Next i
                Me.Refresh()

            Case "indicCadence"


                EnChargement = False

                If Trim(Valeur) = "Maj" Then
                Else

                End If

                EnChargement = True

        End Select
    End Sub


End Class
