' Handles chord choices made from context menus and provides key-spelling helpers for the main
' form. TonalitéDsClef2 and TradAcc_DieseEnBem decide sharp or flat spelling, and
' Det_TonalitédDuPremierAccordDsMesure reads a bar's key from the event table. Each menu click
' handler passes its item's trimmed Text, plus the cell index from its Tag where needed, to a
' writer method. Each writer updates the visible control and the matching backing-table entry, and
' several of them also classify the chord type from digits in its name. Maj_TableGlobalAccSubsti
' fills the substitution table from Mode2 output, one layer per mode.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports FlexCell
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Math

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes a "root mode" string and returns "#" or "b" for the key signature. Ligne and LigneMin
    ''' are parallel, so LigneMin(i) is the relative minor of Ligne(i). For example, "E MinH" finds
    ''' E at index 6 and becomes "G Maj", and G at index 6 gives "#". Index 9 is never filled in
    ''' either array.
    ''' </summary>
    Function TonalitéDsClef2(ByVal Tonalité) As String
        Dim DiesBem As String
        Dim Ligne(12) As String
        Dim LigneMin(12) As String
        Dim Tab() As String
        Dim i As Integer
        Dim Trouvé As Boolean = False

        Tab = Split(Trim(Tonalité), " ")

        'Majeur
        Ligne(0) = "C#"
        Ligne(1) = "F#"
        Ligne(2) = "B"
        Ligne(3) = "E"
        Ligne(4) = "A"
        Ligne(5) = "D"
        Ligne(6) = "G"
        Ligne(7) = "C"
        Ligne(8) = "F"
        Ligne(10) = "Bb"
        Ligne(11) = "Eb"
        Ligne(12) = "Ab"
        ' Tab(1) must exist, so the argument needs a space between root and mode. A minor root
        ' missing from LigneMin leaves i at 13, and Ligne(i) then raises an index error.
        If Tab(1) = "MinH" Or Tab(1) = "MinM" Then

            'Mineur
            LigneMin(0) = "A#"
            LigneMin(1) = "D#"
            LigneMin(2) = "G#"
            LigneMin(3) = "C#"
            LigneMin(4) = "F#"
            LigneMin(5) = "B"
            LigneMin(6) = "E"
            LigneMin(7) = "A"
            LigneMin(8) = "D"
            LigneMin(10) = "G"
            LigneMin(11) = "C"
            LigneMin(12) = "F"

            For i = 0 To 12
                If Trim(Tab(0)) = LigneMin(i) Then Trouvé = True : Exit For
            Next i
            'Tonalité relative majeure
            Dim ton = Ligne(i) & " " & "Maj"
            Tab = Split(Trim(ton), " ")
        End If
        ' Trouvé may already be True from the minor search. Since both arrays share indexes, the
        ' relative major is normally found here too. A major root that matches nothing falls
        ' through to "b".
        For i = 0 To 12
            If Trim(Tab(0)) = Ligne(i) Then Trouvé = True : Exit For
        Next i
        If Trouvé Then
            DiesBem = "#"
            ' Entries 8 and above (F, Bb, Eb, Ab) are the keys written with flats.
            If i >= 8 Then DiesBem = "b"
        Else
            DiesBem = "b"
        End If
        Return DiesBem
    End Function

    ''' <summary>
    ''' Respells a chord root with a flat by matching it, lowercased, against Harmonie.TabNotesD and
    ''' taking the entry at the same index in TabNotesB. Only the first suffix word is reattached,
    ''' so any text after a second space is dropped.
    ''' </summary>
    Function TradAcc_DieseEnBem(ByVal accord As String) As String
        Dim Acc As String = Trim(accord)
        Dim Tab() As String = Split(accord, " ")
        Dim Racine As String = LCase(Tab(0))
        Dim i As Integer
        For i = 0 To 35
            If Racine = Harmonie.TabNotesD(i) Then Racine = Harmonie.TabNotesB(i) : Exit For
        Next
        Dim Nom As String
        ' Restores capitals. If the lookup yields "db", Len is 2 and Mid gives "b", not "#", so
        ' the result is "D" & "b" = "Db". A root whose tail is exactly "#" is simply uppercased.
        If Len(Racine) = 1 Then
            Racine = UCase(Racine)
        Else
            If Mid(Racine, 2, 2) = "#" Then
                Racine = UCase(Racine)
            Else
                Nom = Mid(Racine, 1, 1)
                Nom = UCase(Nom)
                Racine = Trim(Nom) & "b"
            End If
        End If
        If UBound(Tab) > 0 Then
            Acc = Racine & " " & Tab(1)
        Else
            Acc = Racine
        End If
        Return Acc
    End Function

    ''' <summary>
    ''' Returns the Tonalité of the first non-blank chord in bar m, scanning dimension 2 in the
    ''' outer loop and dimension 3 in the inner loop.
    ''' </summary>
    Function Det_TonalitédDuPremierAccordDsMesure(ByVal m As Integer) As String
        Dim i, j, k As Integer
        Dim Trouvé As Boolean = False
        For i = 0 To UBound(Harmonie.TableEventH, 2)
            For j = 0 To UBound(Harmonie.TableEventH, 3)
                ' Exit For leaves only the inner loop, so the Trouvé flag is what stops the outer
                ' loop at the same i.
                If Trim(Harmonie.TableEventH(m, i, j).Accord) <> "" Then Trouvé = True : Exit For
            Next j
            If Trouvé Then Exit For
        Next i

        ' When the bar holds no chord, i and j end one past their upper bounds, and this read
        ' raises an index error.
        Return TableEventH(m, i, j).Tonalité
    End Function

    ''' <summary>
    ''' All eight Accord1x handlers follow the same pattern. They write the menu text as a chord and
    ''' then re-run Calcul_AutoVoicingZ, so the voicing is computed from the newly written chord.
    ''' </summary>
    Private Sub Accord11_Click(sender As Object, e As EventArgs) Handles Accord11.Click
        Ecr_AccordParMenu(Trim(Accord11.Text))
        Calcul_AutoVoicingZ()
    End Sub
    Private Sub Accord12_Click(sender As Object, e As EventArgs) Handles Accord12.Click
        Ecr_AccordParMenu(Trim(Accord12.Text))
        Calcul_AutoVoicingZ()
    End Sub
    Private Sub Accord13_Click(sender As Object, e As EventArgs) Handles Accord13.Click
        Ecr_AccordParMenu(Trim(Accord13.Text))
        Calcul_AutoVoicingZ()
    End Sub
    Private Sub Accord14_Click(sender As Object, e As EventArgs) Handles Accord14.Click
        Ecr_AccordParMenu(Trim(Accord14.Text))
        Calcul_AutoVoicingZ()
    End Sub
    Private Sub Accord15_Click(sender As Object, e As EventArgs) Handles Accord15.Click
        Ecr_AccordParMenu(Trim(Accord15.Text))
        Calcul_AutoVoicingZ()
    End Sub
    Private Sub Accord16_Click(sender As Object, e As EventArgs) Handles Accord16.Click
        Ecr_AccordParMenu(Trim(Accord16.Text))
        Calcul_AutoVoicingZ()
    End Sub
    Private Sub Accord17_Click(sender As Object, e As EventArgs) Handles Accord17.Click
        Ecr_AccordParMenu(Trim(Accord17.Text))
        Calcul_AutoVoicingZ()
    End Sub
    Private Sub Accord18_Click(sender As Object, e As EventArgs) Handles Accord18.Click
        Ecr_AccordParMenu(Trim(Accord18.Text))
        Calcul_AutoVoicingZ()
    End Sub
    ''' <summary>
    ''' Acts only when Grid2 was the last grid clicked, writing into column SauveMouseColGrid2.
    ''' Grid3 is accepted and ignored.
    ''' </summary>
    Sub Ecr_AccordParMenu(ByVal Acc As String)
        Flag_EcrDragDrop = False
        Select Case DerGridCliquée
            Case GridCours.Grid2

                ' The second word of the column's Mode string selects OrigineAccord. A mode other
                ' than Maj, MinH or MinM leaves OrigineAccord unchanged.
                Dim Tab() As String = Split(Harmonie.TableEventH(SauveMouseColGrid2, 1, 1).Mode, " ")
                Dim Mode As String = Tab(1)
                Select Case Trim(Mode)
                    Case "Maj"
                        OrigineAccord = Harmonie.Modes.Majeur
                    Case "MinH"
                        OrigineAccord = Harmonie.Modes.MineurH
                    Case "MinM"
                        OrigineAccord = Harmonie.Modes.MineurM
                End Select

                ' The column's key, scale, mode and degree are copied into the shared Entrée_ and
                ' CAD_LabelCours fields before EcritureAccordDsGrid2 is called.
                Entrée_Tonalité = Harmonie.TableEventH(SauveMouseColGrid2, 1, 1).Tonalité
                Entrée_Gamme = TableEventH(SauveMouseColGrid2, 1, 1).Gamme
                Entrée_Mode = TableEventH(SauveMouseColGrid2, 1, 1).Mode
                CAD_LabelCours = TableEventH(SauveMouseColGrid2, 1, 1).Degré

                EcritureAccordDsGrid2(Trim(Acc), SauveMouseColGrid2)

            Case GridCours.Grid3
        End Select
    End Sub
    ''' <summary>
    ''' These handlers read the target cell number from the menu item's Tag. Val turns a non-numeric
    ''' Tag into 0.
    ''' </summary>
    Private Sub Accord11_1_Click(sender As Object, e As EventArgs) Handles Accord11_1.Click
        Dim m As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim N_Cellule As Integer = Val(m.Tag)
        ECR_CelluleTabtons(N_Cellule, Trim(Accord11_1.Text))
    End Sub
    Private Sub Accord12_1_Click(sender As Object, e As EventArgs) Handles Accord12_1.Click
        Dim m As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim N_Cellule As Integer = Val(m.Tag)
        ECR_CelluleTabtons(N_Cellule, Trim(Accord12_1.Text))
    End Sub
    Private Sub Accord13_1_Click(sender As Object, e As EventArgs) Handles Accord13_1.Click
        Dim m As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim N_Cellule As Integer = Val(m.Tag)
        ECR_CelluleTabtons(N_Cellule, Trim(Accord13_1.Text))
    End Sub
    Private Sub Accord14_1_Click(sender As Object, e As EventArgs) Handles Accord14_1.Click
        Dim m As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim N_Cellule As Integer = Val(m.Tag)
        ECR_CelluleTabtons(N_Cellule, Trim(Accord14_1.Text))
    End Sub
    Private Sub Accord15_1_Click(sender As Object, e As EventArgs) Handles Accord15_1.Click
        Dim m As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim N_Cellule As Integer = Val(m.Tag)
        ECR_CelluleTabtons(N_Cellule, Trim(Accord15_1.Text))
    End Sub
    Private Sub Accord16_1_Click(sender As Object, e As EventArgs) Handles Accord16_1.Click
        Dim m As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim N_Cellule As Integer = Val(m.Tag)
        ECR_CelluleTabtons(N_Cellule, Trim(Accord16_1.Text))
    End Sub
    Private Sub Accord17_1_Click(sender As Object, e As EventArgs) Handles Accord17_1.Click
        Dim m As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim N_Cellule As Integer = Val(m.Tag)
        ECR_CelluleTabtons(N_Cellule, Trim(Accord17_1.Text))
    End Sub
    Private Sub Accord18_1_Click(sender As Object, e As EventArgs) Handles Accord18_1.Click
        Dim m As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim N_Cellule As Integer = Val(m.Tag)
        ECR_CelluleTabtons(N_Cellule, Trim(Accord18_1.Text))
    End Sub
    ''' <summary>
    ''' Shows the chord in TabTons(N_Cellule) and stores it in TableCoursAcc. Cells run seven per
    ''' row, so the row from Det_LigneTableGlobale turns the cell number into a column of
    ''' TabTonsDegrés. For example, cell 10 in row 1 gives column 3. That column's degree label then
    ''' gives the table column c.
    ''' </summary>
    Sub ECR_CelluleTabtons(ByVal N_Cellule As Integer, ByVal Accord As String)
        Dim i As Integer = N_Cellule
        TabTons(i).Text = Trim(Accord)
        TabTons(i).Refresh()

        Dim Nne As Integer

        Dim Position As Integer = Det_LigneTableGlobale(i)
        Dim ColDegré As Integer
        ' A row outside 0 to 2 leaves ColDegré at 0.
        Select Case Position
            Case 0
                ColDegré = i
            Case 1
                ColDegré = i - 7
            Case 2
                ColDegré = i - 14
        End Select
        Dim dg As String = TabTonsDegrés(ColDegré).Text
        Dim c As Integer = Det_IndexDegré(dg)
        TableCoursAcc(Position, c).Accord = Trim(Accord)

        ' The chord type is picked by the first test that matches. Any "7" means four notes,
        ' otherwise any "9" means the ninth type, otherwise "4" or "11" means the eleventh type,
        ' and anything else counts as three notes. "G 13" therefore counts as three notes. InStr
        ' returns 0 when the text is absent, and Or on the two positions is nonzero if either one
        ' matched.
        Nne = InStr(Accord, "7")
        If Nne Then
            TableCoursAcc(Position, c).TyAcc = Menu4Notes.Text
        Else
            Nne = InStr(Accord, "9")
            If Nne Then
                TableCoursAcc(Position, c).TyAcc = MenuNotes9.Text
            Else
                Nne = InStr(Accord, "4")
                Dim Nne2 As Integer = InStr(Accord, "11")
                If Nne Or Nne2 Then
                    TableCoursAcc(Position, c).TyAcc = MenuNotes11.Text
                Else
                    TableCoursAcc(Position, c).TyAcc = Menu3notes.Text
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same as ECR_CelluleTabtons, but for the neighbouring-key cells. The table column comes
    ''' directly from the cell number through Det_IndexDegré2 rather than from a degree label, and
    ''' the type rules are the same.
    ''' </summary>
    Sub ECR_CelluleTabtonsVoisins(ByVal N_Cellule As Integer, ByVal Accord As String)
        Dim i As Integer = N_Cellule
        TabTonsVoisins(i).Text = Trim(Accord)
        TabTonsVoisins(i).Refresh()

        Dim Nne, Nne2 As Integer
        Dim c As Integer = Det_IndexDegré2(i)
        Dim Ligne As Integer = Det_LigneTableGlobale(i)
        TableCoursAccVoisins(Ligne, c).Accord = Trim(Accord)

        Nne = InStr(Accord, "7")
        If Nne Then
            TableCoursAccVoisins(Ligne, c).TyAcc = Menu4Notes.Text
        Else
            Nne = InStr(Accord, "9")
            If Nne Then
                TableCoursAccVoisins(Ligne, c).TyAcc = MenuNotes9.Text
            Else
                Nne = InStr(Accord, "4")
                Nne2 = InStr(Accord, "11")
                If Nne Or Nne2 Then
                    TableCoursAccVoisins(Ligne, c).TyAcc = MenuNotes11.Text
                Else
                    TableCoursAccVoisins(Ligne, c).TyAcc = Menu3notes.Text
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' These handlers send the chosen chord to the cadence cell numbered by the menu item's Tag.
    ''' </summary>
    Private Sub Accord11_2_Click(sender As Object, e As EventArgs) Handles Accord11_2.Click
        Dim m As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim N_Cellule As Integer = Val(m.Tag)
        ECR_CelluleTabtonsCAD(N_Cellule, Trim(Accord11_2.Text))
    End Sub
    Private Sub Accord12_2_Click(sender As Object, e As EventArgs) Handles Accord12_2.Click
        Dim m As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim N_Cellule As Integer = Val(m.Tag)
        ECR_CelluleTabtonsCAD(N_Cellule, Trim(Accord12_2.Text))
    End Sub
    Private Sub Accord13_2_Click(sender As Object, e As EventArgs) Handles Accord13_2.Click
        Dim m As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim N_Cellule As Integer = Val(m.Tag)
        ECR_CelluleTabtonsCAD(N_Cellule, Trim(Accord13_2.Text))
    End Sub
    Private Sub Accord14_2_Click(sender As Object, e As EventArgs) Handles Accord14_2.Click
        Dim m As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim N_Cellule As Integer = Val(m.Tag)
        ECR_CelluleTabtonsCAD(N_Cellule, Trim(Accord14_2.Text))
    End Sub
    Private Sub Accord15_2_Click(sender As Object, e As EventArgs) Handles Accord15_2.Click
        Dim m As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim N_Cellule As Integer = Val(m.Tag)
        ECR_CelluleTabtonsCAD(N_Cellule, Trim(Accord15_2.Text))
    End Sub
    Private Sub Accord16_2_Click(sender As Object, e As EventArgs) Handles Accord16_2.Click
        Dim m As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim N_Cellule As Integer = Val(m.Tag)
        ECR_CelluleTabtonsCAD(N_Cellule, Trim(Accord16_2.Text))
    End Sub
    Private Sub Accord17_2_Click(sender As Object, e As EventArgs) Handles Accord17_2.Click
        Dim m As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim N_Cellule As Integer = Val(m.Tag)
        ECR_CelluleTabtonsCAD(N_Cellule, Trim(Accord17_2.Text))
    End Sub
    Private Sub Accord18_2_Click(sender As Object, e As EventArgs) Handles Accord18_2.Click
        Dim m As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim N_Cellule As Integer = Val(m.Tag)
        ECR_CelluleTabtonsCAD(N_Cellule, Trim(Accord18_2.Text))
    End Sub
    ''' <summary>
    ''' The snapshot is taken before anything is changed, and it is taken even when the cell's
    ''' degree label is blank and nothing else happens. It copies rows 0 to 3, layers 0 and 1 and
    ''' columns 0 to 6.
    ''' </summary>
    Sub ECR_CelluleTabtonsCAD(ByVal N_Cellule As Integer, ByVal Accord As String)

        'sauvegarde de la table globale pour l'annuler
        Dim i, j As Integer
        For i = 0 To 3
            For j = 0 To 6
                CAD_TableGlobalAcc(i, 0, j) = TableGlobalAcc(i, 0, j)
                CAD_TableGlobalAcc(i, 1, j) = TableGlobalAcc(i, 1, j)
            Next j
        Next i

        i = N_Cellule
        Dim c As Integer = ComboBox6.SelectedIndex

        Dim dg As String = TabCadDegrés(i).Text
        If Trim(dg) <> "" Then
            Dim Ind As Integer = Det_IndexDegré(dg)
            ' The table receives the chord as converted by TradAcc_LatAngl, while the cell shows
            ' the menu text as it was.
            CAD_TableCoursAcc(Ind).Accord = TradAcc_LatAngl(Trim(Accord))
            TabCad(i).Text = Trim(Accord)
        End If
    End Sub
    Private Sub TabPage_Tonalité_Paint(sender As Object, e As PaintEventArgs)
        Dim Epo As Object = 1
    End Sub
    Private Sub TabPage_Cadences_Paint(sender As Object, e As PaintEventArgs)
        Dim Epo As Object = 0
    End Sub
    ''' <summary>
    ''' Setting SuppressKeyPress keeps typed keys from reaching these combo boxes, so their values
    ''' can change only by selection.
    ''' </summary>
    Private Sub OctaveRacine_KeyDown(sender As Object, e As KeyEventArgs)
        e.SuppressKeyPress = True
    End Sub
    Private Sub NoteRacine_KeyDown(sender As Object, e As KeyEventArgs)
        e.SuppressKeyPress = True
    End Sub
    Private Sub ComboBox22_KeyDown(sender As Object, e As KeyEventArgs)
        e.SuppressKeyPress = True
    End Sub
    Private Sub ComboMidiOut_KeyDown(sender As Object, e As KeyEventArgs) Handles ComboMidiOut.KeyDown
        e.SuppressKeyPress = True
    End Sub
    Private Sub ComboMidiIn_KeyDown(sender As Object, e As KeyEventArgs)
        e.SuppressKeyPress = True
    End Sub
    ''' <summary>
    ''' Changing the root note or the octave option re-runs Calcul_AutoVoicingZ so the voicing
    ''' follows the new setting.
    ''' </summary>
    Private Sub NoteRacine_SelectedIndexChanged_2(sender As Object, e As EventArgs)
        Calcul_AutoVoicingZ()
    End Sub
    Private Sub NoteRacine_SelectedIndexChanged_3(sender As Object, e As EventArgs)

    End Sub
    Private Sub Octave_Plus1_CheckedChanged(sender As Object, e As EventArgs)
        Calcul_AutoVoicingZ()
    End Sub
    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs)

    End Sub
    Private Sub Button30_Click(sender As Object, e As EventArgs)
        Dim tt As String = Det_NotesAccord("C M7")

    End Sub
    Private Sub Button4_Click(sender As Object, e As EventArgs)
        RAZ_CouleursPiano()
    End Sub
    ''' <summary>
    ''' Fills Harmonie.TableGlobalAccSubsti. Dimension 2 is the mode layer (0 Maj, 1 MinH, 2 MinM, 3
    ''' MinN), and row d-3 maps d = 3..6 to rows 0..3. Each Mode2 result is split on "-" and must
    ''' yield at least seven chords, or Acc(i) raises an index error.
    ''' </summary>
    Sub Maj_TableGlobalAccSubsti(ByVal tona As String, ByVal tonaMin As String, ByVal tonaMinN As String)
        Dim d As Integer
        Dim Acc() As String
        Dim i As Integer
        For d = 3 To 6

            Acc = Split(Mode2(Trim(tona), "Maj", d, False), "-")
            For i = 0 To 6
                Harmonie.TableGlobalAccSubsti(d - 3, 0, i) = Acc(i)
            Next i
        Next d
        For d = 3 To 6
            ' Both minor layers are built from tonaMin, while the last layer uses tonaMinN.
            Acc = Split(Mode2(Trim(tonaMin), "MinH", d, False), "-")
            For i = 0 To 6
                Harmonie.TableGlobalAccSubsti(d - 3, 1, i) = Acc(i)
            Next i
        Next d
        For d = 3 To 6
            Acc = Split(Mode2(Trim(tonaMin), "MinM", d, False), "-")
            For i = 0 To 6
                Harmonie.TableGlobalAccSubsti(d - 3, 2, i) = Acc(i)
            Next i
        Next d
        ' d runs only from 3 to 4 here, so rows 2 and 3 of layer 3 are not written by this method.
        For d = 3 To 4
            Acc = Split(Mode2(Trim(tonaMinN), "MinN", d, False), "-")
            For i = 0 To 6
                Harmonie.TableGlobalAccSubsti(d - 3, 3, i) = Acc(i)
            Next i
        Next d
    End Sub


End Class
