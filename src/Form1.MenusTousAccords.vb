' Fills three sets of eight context-menu chord items (Accord11–18, Accord11_1–18_1 and
' Accord11_2–18_2) with alternative chords for one degree. Each sub first works out a key, a mode
' name and a degree index. It then gets a chord list, either from Mode or as a "-" separated
' string from Maj_MenuTousAccords2. Every item of the set is hidden, and the first eight list
' entries are shown as labels. Notes are looked up under English names and, when Langue is "fr",
' turned back into Latin names for display. Some subs also set the shared Tonacours before
' Maj_MenuTousAccords2 runs.
Imports System.Math
Imports FlexCell
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Drawing.Printing
Imports Midi
Imports System.Windows.Forms.DataVisualization.Charting

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'MENU TOUS LES ACCORDS CONTEXTUEL 1
    Public Sub Maj_MenuTousAccords( _
                     ByVal m As Integer, _
                     ByVal t As Integer, _
                     ByVal ct As Integer)

        ' x is the index of the last filled TabProg slot. y is the degree and indexes every chord
        ' list, so it must lie within each list's bounds.
        Dim i, x, y As Integer
        Dim TabProg(), TabModeMaj(), TabModeMin(), NoteDeg() As String
        Dim TabMode(), TabAccVn(), TabExtension() As String
        Dim txt, Extension, ExtensionBrute, E1, E2 As String

        ' Starting x at -1 means each "x = x + 1" followed by "ReDim Preserve" appends to TabProg,
        ' so the first chord lands in slot 0.
        x = -1
        y = TableEventH(m, t, ct).Degré
        ' Mode must hold two space-separated words, which are passed as the two arguments of Mode.
        ' A one-word value makes TabMode(1) throw.
        TabMode = Split(TableEventH(m, t, ct).Mode, " ")

        'Maj accords
        Dim ListeAccords As String = Mode(TabMode(0), TabMode(1), 3)
        ' Mode with a last argument of 3 returns a "-" separated list with one chord per degree.
        ' Entry y is added unconditionally here and again from list 4, so TabProg always has at
        ' least two entries.
        TabModeMaj = Split(ListeAccords, "-")
        x = x + 1
        ReDim Preserve TabProg(x)
        TabProg(x) = TabModeMaj(y)

        'Min h accords
        ListeAccords = Mode(TabMode(0), TabMode(1), 4)
        ' TabModeMaj is reused for list 4, and its entry y is appended just like the one from list
        ' 3.
        TabModeMaj = Split(ListeAccords, "-")
        x = x + 1
        ReDim Preserve TabProg(x)
        TabProg(x) = TabModeMaj(y)

        'Min m accord
        ListeAccords = Mode(TabMode(0), TabMode(1), 5)
        TabModeMin = Split(ListeAccords, "-")
        ' "___" marks a degree with no chord in this list. Nothing is appended for it, and none of
        ' the parsing below runs.
        If Trim(TabModeMin(y)) <> "___" Then
            'Recup clef Maj accord
            TabAccVn = Split(Trim(TabModeMin(y)), "(")
            NoteDeg = Split(Trim(TabAccVn(0)), " ")
            TabExtension = Split(Trim(TabAccVn(1)), ")")
            ' The entry must have the form "note quality(extension)". E2 is only the first
            ' character of the quality. Example: "A m7(9)" gives E1 "A", E2 "m" and Extension "9",
            ' so txt is "A m9". With any other first character, "G 7(13)" becomes "G 13". An entry
            ' without "(" or without a second word makes the indexing here throw.
            E1 = Trim(NoteDeg(0)) : E2 = Strings.Left(Trim(NoteDeg(1)), 1) : Extension = Trim(TabExtension(0))
            If E2 = "m" Then txt = E1 & " " & E2 & Extension Else txt = E1 & " " & Extension
            ' Two entries are added here: the shortened form txt, then the full original entry.
            x = x + 1
            ReDim Preserve TabProg(x)
            TabProg(x) = txt
            x = x + 1
            ReDim Preserve TabProg(x)
            TabProg(x) = Trim(TabModeMin(y))
        End If

        'Maj ajdeg accord
        ListeAccords = Mode(TabMode(0), TabMode(1), 6)
        TabModeMin = Split(ListeAccords, "-")
        ' List 6 uses the same "___" convention. Each entry is split on spaces, so NoteDeg(1) is
        ' the whole quality including any parentheses.
        If Trim(TabModeMin(y)) <> "___" Then
            NoteDeg = Split(Trim(TabModeMin(y)), " ")
            ' Only the qualities listed below add chords, and any other quality adds nothing. For
            ' example, "F 11" adds "F sus4" and then "F 11". An entry without a second word makes
            ' NoteDeg(1) throw.
            Select Case NoteDeg(1)
                Case "m11"
                    x = x + 1
                    ReDim Preserve TabProg(x)
                    TabProg(x) = Trim(TabModeMin(y))
                Case "11"
                    TabAccVn = Split(TabModeMin(y), " ")
                    E1 = TabAccVn(0)
                    txt = E1 & " " & "sus4"
                    x = x + 1
                    ReDim Preserve TabProg(x)
                    TabProg(x) = Trim(txt)
                    x = x + 1
                    ReDim Preserve TabProg(x)
                    TabProg(x) = Trim(TabModeMin(y))
                ' Splitting on "(" gives ExtensionBrute "#11)" for "7M(#11)", "11#)" for "M7(11#)"
                ' and "11)" for "7(11)".
                Case "7M(#11)", "M7(11#)", "7(11)"
                    TabAccVn = Split(Trim(TabModeMin(y)), "(")
                    ' ExtensionBrute keeps the closing parenthesis, which is why the cases below include ")".
                    ExtensionBrute = TabAccVn(1)
                    ' Both sharp-eleven spellings give the same two entries, so the menu always
                    ' shows the "M7(11#)" spelling. The plain "11)" case adds four entries.
                    Select Case ExtensionBrute
                        Case "11#)", "#11)"
                            x = x + 1
                            ReDim Preserve TabProg(x)
                            TabProg(x) = Trim(NoteDeg(0)) & " " & "11#"
                            x = x + 1
                            ReDim Preserve TabProg(x)
                            TabProg(x) = Trim(NoteDeg(0)) & " " & "M7(11#)"
                        Case "11)"
                            x = x + 1
                            ReDim Preserve TabProg(x)
                            TabProg(x) = Trim(NoteDeg(0)) & " " & "11"
                            x = x + 1
                            ReDim Preserve TabProg(x)
                            TabProg(x) = Trim(NoteDeg(0)) & " " & "sus4"
                            x = x + 1
                            ReDim Preserve TabProg(x)
                            TabProg(x) = Trim(NoteDeg(0)) & " " & "7sus4"
                            x = x + 1
                            ReDim Preserve TabProg(x)
                            TabProg(x) = Trim(NoteDeg(0)) & " " & "7(11)"
                    End Select
            End Select
        End If

        ' All eight items are hidden first so labels from an earlier call don't stay visible. At
        ' most 1 + 1 + 2 + 4 = 8 entries can be appended above, so every entry gets an item.
        Accord11.Visible = False
        Accord12.Visible = False
        Accord13.Visible = False
        Accord14.Visible = False
        Accord15.Visible = False
        Accord16.Visible = False
        Accord17.Visible = False
        Accord18.Visible = False
        ' UBound(TabProg) is at least 1, because two entries are always added.
        For i = 0 To UBound(TabProg)
            Select Case i
                Case 0
                    Accord11.Visible = True
                    Accord11.Text = TabProg(i)
                Case 1
                    Accord12.Visible = True
                    Accord12.Text = TabProg(i)
                Case 2
                    Accord13.Visible = True
                    Accord13.Text = TabProg(i)
                Case 3
                    Accord14.Visible = True
                    Accord14.Text = TabProg(i)
                Case 4
                    Accord15.Visible = True
                    Accord15.Text = TabProg(i)
                Case 5
                    Accord16.Visible = True
                    Accord16.Text = TabProg(i)
                Case 6
                    Accord17.Visible = True
                    Accord17.Text = TabProg(i)
                Case 7
                    Accord18.Visible = True
                    Accord18.Text = TabProg(i)
            End Select
        Next

    End Sub

    'MENU TOUS LES ACCORDS CONTEXTUEL 2
    Public Sub Maj_TousAccordsMnContext1(ByVal ind As Integer) 'Degrés non cadentiels

        ' Fills the Accord11_1–18_1 items for a degree outside a cadence. ind is turned into a
        ' degree index and a table row by the two helpers below.
        Dim ligne, indDeg, i As Integer
        Dim clef, mode As String
        Dim TabAccordsVoisins() As String 'Maj/m
        Dim param, prog, prog1() As String
        Dim MotsAccord() As String

        indDeg = Det_IndexDegré2(ind)
        ligne = Det_LigneTableGlobale(ind)
        'Recup tonalité et maj
        Select Case ligne
            Case 0 'Maj
                ' The first word of the combo text is the tonic. Det_ClefLat or Det_ClefAngl,
                ' chosen by Langue, gives the parameter TradNoteAngl needs to return the English
                ' note. UCaseBémol is applied before the mode name is appended.
                TabAccordsVoisins = Split(Trim(ComboBox1.Text), " ")
                clef = Trim(TabAccordsVoisins(0))
                If Langue = "fr" Then
                    param = Det_ClefLat(Trim(clef))
                Else
                    param = Det_ClefAngl(Trim(clef))
                End If
                clef = TradNoteAngl(param, Trim(clef))
                mode = Trim(UCaseBémol(clef)) & " " & "Maj"
            Case 1 'Min h
                TabAccordsVoisins = Split(Trim(ComboBox2.Text), " ")
                clef = Trim(TabAccordsVoisins(0))
                If Langue = "fr" Then
                    param = Det_ClefLat(Trim(clef))
                Else
                    param = Det_ClefAngl(Trim(clef))
                End If
                clef = TradNoteAngl(param, Trim(clef))
                mode = Trim(UCaseBémol(clef)) & " " & "MinH"
            Case Else 'Min m
                TabAccordsVoisins = Split(Trim(ComboBox2.Text), " ")
                clef = Trim(TabAccordsVoisins(0)) 'Recup note
                If Langue = "fr" Then
                    param = Det_ClefLat(Trim(clef)) 'Recup clef
                Else
                    param = Det_ClefAngl(Trim(clef))
                End If
                clef = TradNoteAngl(param, Trim(clef)) 'Trad tonalite ang
                mode = Trim(UCaseBémol(clef)) & " " & "MinM"
        End Select

        ' Tonacours gets the full ComboBox1 text even for the minor rows. It is set before
        ' Maj_MenuTousAccords2 is called.
        Tonacours = Trim(ComboBox1.Text)
        prog = Maj_MenuTousAccords2(indDeg, mode)
        prog1 = Split(prog, "-")

        ' Each entry is "note quality". Only the second word is kept, so a third space-separated
        ' word is dropped.
        For i = 0 To UBound(prog1)
            MotsAccord = Split(prog1(i), " ")
            ' TradNoteLat receives the lowercased English note for the French display. For any
            ' other language its result is replaced by the note exactly as returned.
            clef = TradNoteLat(LCase(MotsAccord(0)))
            If Langue <> "fr" Then clef = Trim(MotsAccord(0))
            prog1(i) = Trim(clef)
            If UBound(MotsAccord) > 0 Then
                prog1(i) = prog1(i) & " " & MotsAccord(1)
            End If
        Next

        ' Every item gets ind in its Tag, whether it ends up visible or not, so each item carries
        ' the degree the menu was built for.
        Accord11_1.Visible = False : Accord11_1.Tag = ind
        Accord12_1.Visible = False : Accord12_1.Tag = ind
        Accord13_1.Visible = False : Accord13_1.Tag = ind
        Accord14_1.Visible = False : Accord14_1.Tag = ind
        Accord15_1.Visible = False : Accord15_1.Tag = ind
        Accord16_1.Visible = False : Accord16_1.Tag = ind
        Accord17_1.Visible = False : Accord17_1.Tag = ind
        Accord18_1.Visible = False : Accord18_1.Tag = ind
        ' Only entries 0 to 7 have an item; any further entries are ignored.
        For i = 0 To UBound(prog1)
            Select Case i
                Case 0
                    Accord11_1.Visible = True
                    Accord11_1.Text = prog1(i)
                Case 1
                    Accord12_1.Visible = True
                    Accord12_1.Text = prog1(i)
                Case 2
                    Accord13_1.Visible = True
                    Accord13_1.Text = prog1(i)
                Case 3
                    Accord14_1.Visible = True
                    Accord14_1.Text = prog1(i)
                Case 4
                    Accord15_1.Visible = True
                    Accord15_1.Text = prog1(i)
                Case 5
                    Accord16_1.Visible = True
                    Accord16_1.Text = prog1(i)
                Case 6
                    Accord17_1.Visible = True
                    Accord17_1.Text = prog1(i)
                Case 7
                    Accord18_1.Visible = True
                    Accord18_1.Text = prog1(i)
            End Select
        Next

    End Sub

    ''' <summary>
    ''' Same flow as Maj_TousAccordsMnContext1, but the key comes from the neighbouring-key table
    ''' row instead of the combo boxes. It writes to the same Accord11_1–18_1 items, so whichever of
    ''' the two runs last decides the menu.
    ''' </summary>
    Public Sub VOIS_Maj_TousAccordsMnContext1(ByVal ind As Integer)

        Dim ligne, indDeg, i As Integer
        Dim clef, mode As String
        Dim TabAccordsVoisins() As String
        Dim param, prog, prog1() As String
        Dim MotsAccord() As String

        indDeg = Det_IndexDegré2(ind)
        ligne = Det_LigneTableGlobale(ind)

        ' Column 0 of row ligne holds the neighbouring key with an English note. In French it is
        ' translated with TradAcc_AnglLat first, so Det_ClefLat receives a Latin name.
        Dim TonVois As String = Trim(TableGlobalAccVoisin(0, ligne, 0))
        If Langue = "fr" Then
            'Recup tonalité et maj
            TonVois = TradAcc_AnglLat(TonVois)
            TabAccordsVoisins = Split(TonVois, " ")
            clef = Trim(TabAccordsVoisins(0))  'Recup note
            param = Det_ClefLat(Trim(clef))  'recup clef
        Else
            TabAccordsVoisins = Split(TonVois, " ")
            clef = Trim(TabAccordsVoisins(0))    'Recup note
            param = Det_ClefAngl(Trim(clef))  'recup clef
        End If

        clef = TradNoteAngl(param, Trim(clef))  'trad tonalité angl
        ' Rows 0 to 2 use the major mode and every other row harmonic minor. Tonacours is built
        ' from TonVois, which is already in Latin form when Langue is "fr".
        Select Case ligne
            Case 0, 1, 2 'Maj
                mode = Trim(UCaseBémol(clef)) & " " & "Maj"
                Tonacours = Trim(TonVois) & " " & "Maj"
            Case Else 'Min m, Maj H
                mode = Trim(UCaseBémol(clef)) & " " & "MinH"
                Tonacours = Trim(TonVois) & " " & "MinH"
        End Select

        prog = Maj_MenuTousAccords2(indDeg, mode)
        prog1 = Split(prog, "-")

        ' Same translation step as in Maj_TousAccordsMnContext1: Latin note in French, original
        ' note otherwise, and only the second word kept.
        For i = 0 To UBound(prog1)
            MotsAccord = Split(prog1(i), " ")
            clef = TradNoteLat(LCase(MotsAccord(0)))
            If Langue <> "fr" Then clef = Trim(MotsAccord(0))
            prog1(i) = Trim(clef)
            If UBound(MotsAccord) > 0 Then
                prog1(i) = prog1(i) & " " & MotsAccord(1)
            End If
        Next

        ' Tag stores ind on every item, as in the other sub that fills this set.
        Accord11_1.Visible = False : Accord11_1.Tag = ind
        Accord12_1.Visible = False : Accord12_1.Tag = ind
        Accord13_1.Visible = False : Accord13_1.Tag = ind
        Accord14_1.Visible = False : Accord14_1.Tag = ind
        Accord15_1.Visible = False : Accord15_1.Tag = ind
        Accord16_1.Visible = False : Accord16_1.Tag = ind
        Accord17_1.Visible = False : Accord17_1.Tag = ind
        Accord18_1.Visible = False : Accord18_1.Tag = ind
        For i = 0 To UBound(prog1)
            Select Case i
                Case 0
                    Accord11_1.Visible = True
                    Accord11_1.Text = prog1(i)
                Case 1
                    Accord12_1.Visible = True
                    Accord12_1.Text = prog1(i)
                Case 2
                    Accord13_1.Visible = True
                    Accord13_1.Text = prog1(i)
                Case 3
                    Accord14_1.Visible = True
                    Accord14_1.Text = prog1(i)
                Case 4
                    Accord15_1.Visible = True
                    Accord15_1.Text = prog1(i)
                Case 5
                    Accord16_1.Visible = True
                    Accord16_1.Text = prog1(i)
                Case 6
                    Accord17_1.Visible = True
                    Accord17_1.Text = prog1(i)
                Case 7
                    Accord18_1.Visible = True
                    Accord18_1.Text = prog1(i)
            End Select
        Next

    End Sub

    'MENU TOUS LES ACCORDS CONTEXTUEL 3 : CADENCE
    Public Sub Maj_TousAccordsMnContextCAD(ByVal ind As Integer) 'ind deg

        ' deg is the text of the cadence degree label TabCadDegrés(ind), which is compared below
        ' with Roman numerals.
        Dim clef, typeMod, deg As String
        Dim i, indDeg As Integer
        Dim MotsAccord() As String
        Dim TabAccordsVoisins() As String
        Dim prog As String
        Dim param As String

        Dim TabProg1() As String
        ' typeMod starts empty because the Hispanic branch sets it only for five degrees. For any
        ' other degree, Maj_MenuTousAccords2 receives an empty mode and indDeg keeps its default
        ' of 0.
        typeMod = ""
        deg = TabCadDegrés(ind).Text

        ' A major-cadence origin always reads ComboBox1 as major and looks the degree up with
        ' Det_IndexDegré.
        If Cad_OrigineAccord = Modes.Cadence_Majeure Then
            TabAccordsVoisins = Split(Trim(ComboBox1.Text), " ")
            clef = TabAccordsVoisins(0) 'Recup note
            ' Only French keys are converted, through Det_ClefLat, TradNoteAngl and TradNoteEnMaj.
            ' In English the combo's first word is used unchanged, and UCaseBémol is not applied
            ' here.
            If Langue = "fr" Then
                param = Det_ClefLat(Trim(TabAccordsVoisins(0)))  'recup clef
                clef = TradNoteAngl(param, Trim(TabAccordsVoisins(0)))
                clef = TradNoteEnMaj(clef) 'Trad en dièse deg4
            End If
            indDeg = Det_IndexDegré(deg)
            typeMod = Trim(clef) & " " & "Maj"
        Else
            Select Case Trim(ComboBox4.Text)
                Case "Hispanique", "Hispanic"
                    Select Case Trim(deg)
                        Case "VI", "V", "IV"
                            TabAccordsVoisins = Split(Trim(ComboBox1.Text), " ")
                            clef = Trim(TabAccordsVoisins(0)) 'Recup note
                            If Langue = "fr" Then
                                param = Det_ClefLat(Trim(TabAccordsVoisins(0))) 'recup clef
                                clef = TradNoteAngl(param, Trim(TabAccordsVoisins(0)))
                                clef = TradNoteEnMaj(clef) 'Trad tonalité angl
                            End If
                            indDeg = Det_IndexDegré(deg)
                            typeMod = Trim(clef) & " " & "Maj"
                        Case "III", "I"
                            TabAccordsVoisins = Split(Trim(ComboBox2.Text), " ")
                            clef = Trim(TabAccordsVoisins(0)) 'Recup note
                            If Langue = "fr" Then
                                param = Det_ClefLat(Trim(TabAccordsVoisins(0)))
                                clef = TradNoteAngl(param, Trim(TabAccordsVoisins(0)))
                                clef = TradNoteEnMaj(clef)
                            End If
                            indDeg = Det_IndexDegréMin(deg)
                            typeMod = Trim(clef) & " " & "MinH"
                    End Select
                Case Else
                    TabAccordsVoisins = Split(Trim(ComboBox2.Text), " ")
                    clef = Trim(TabAccordsVoisins(0))

                    If Langue = "fr" Then
                        param = Det_ClefLat(Trim(TabAccordsVoisins(0)))  'recup clef
                        clef = TradNoteAngl(param, Trim(TabAccordsVoisins(0)))
                        clef = TradNoteEnMaj(clef) 'Trad tonalité angl
                    End If
                    indDeg = Det_IndexDegréMin(deg)
                    typeMod = Trim(clef) & " " & "MinH"
            End Select
        End If

        prog = Maj_MenuTousAccords2(indDeg, typeMod)
        TabProg1 = Split(prog, "-")

        ' Unlike the other subs, English entries are displayed whole. Only in French is each entry
        ' cut to the translated note plus the second word.
        If Langue = "fr" Then
            For i = 0 To UBound(TabProg1)
                MotsAccord = Split(TabProg1(i), " ")
                clef = TradNoteLat(LCase(MotsAccord(0)))
                TabProg1(i) = Trim(clef)
                If UBound(MotsAccord) > 0 Then
                    TabProg1(i) = TabProg1(i) & " " & MotsAccord(1) 'sus4 , Maj , / M7
                End If
            Next
        End If

        ' This sub fills its own set of items, the _2 ones. Each gets ind in its Tag, as with the
        ' _1 set.
        Accord11_2.Visible = False : Accord11_2.Tag = ind
        Accord12_2.Visible = False : Accord12_2.Tag = ind
        Accord13_2.Visible = False : Accord13_2.Tag = ind
        Accord14_2.Visible = False : Accord14_2.Tag = ind
        Accord15_2.Visible = False : Accord15_2.Tag = ind
        Accord16_2.Visible = False : Accord16_2.Tag = ind
        Accord17_2.Visible = False : Accord17_2.Tag = ind
        Accord18_2.Visible = False : Accord18_2.Tag = ind
        For i = 0 To UBound(TabProg1)
            Select Case i
                Case 0
                    Accord11_2.Visible = True
                    Accord11_2.Text = TabProg1(i)
                Case 1
                    Accord12_2.Visible = True
                    Accord12_2.Text = TabProg1(i)
                Case 2
                    Accord13_2.Visible = True
                    Accord13_2.Text = TabProg1(i)
                Case 3
                    Accord14_2.Visible = True
                    Accord14_2.Text = TabProg1(i)
                Case 4
                    Accord15_2.Visible = True
                    Accord15_2.Text = TabProg1(i)
                Case 5
                    Accord16_2.Visible = True
                    Accord16_2.Text = TabProg1(i)
                Case 6
                    Accord17_2.Visible = True
                    Accord17_2.Text = TabProg1(i)
                Case 7
                    Accord18_2.Visible = True
                    Accord18_2.Text = TabProg1(i)
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Fills the same Accord11–18 items as Maj_MenuTousAccords. Here the event's stored degree and
    ''' full Mode string go straight to Maj_MenuTousAccords2 instead of being built from Mode lists.
    ''' Whichever of the two runs last decides what these items show.
    ''' </summary>
    Public Sub Maj_TousAccordsMnContext3( _
                     ByVal m As Integer, _
                     ByVal t As Integer, _
                     ByVal ct As Integer)

        Dim i, y As Integer
        Dim txtMode, prog As String
        Dim TabProg() As String

        y = TableEventH(m, t, ct).Degré
        txtMode = TableEventH(m, t, ct).Mode
        prog = Maj_MenuTousAccords2(y, txtMode)
        TabProg = Split(prog, "-")

        Accord11.Visible = False
        Accord12.Visible = False
        Accord13.Visible = False
        Accord14.Visible = False
        Accord15.Visible = False
        Accord16.Visible = False
        Accord17.Visible = False
        Accord18.Visible = False
        ' Each label is first set to the English chord. In French it is then overwritten with the
        ' whole chord translated by TradAcc_AnglLat, not only its note.
        For i = 0 To UBound(TabProg)
            Select Case i
                Case 0
                    Accord11.Visible = True
                    Accord11.Text = TabProg(i)
                    If Langue = "fr" Then Accord11.Text = TradAcc_AnglLat(TabProg(i))
                Case 1
                    Accord12.Visible = True
                    Accord12.Text = TabProg(i)
                    If Langue = "fr" Then Accord12.Text = TradAcc_AnglLat(TabProg(i))
                Case 2
                    Accord13.Visible = True
                    Accord13.Text = TabProg(i)
                    If Langue = "fr" Then Accord13.Text = TradAcc_AnglLat(TabProg(i))
                Case 3
                    Accord14.Visible = True
                    Accord14.Text = TabProg(i)
                    If Langue = "fr" Then Accord14.Text = TradAcc_AnglLat(TabProg(i))
                Case 4
                    Accord15.Visible = True
                    Accord15.Text = TabProg(i)
                    If Langue = "fr" Then Accord15.Text = TradAcc_AnglLat(TabProg(i))
                Case 5
                    Accord16.Visible = True
                    Accord16.Text = TabProg(i)
                    If Langue = "fr" Then Accord16.Text = TradAcc_AnglLat(TabProg(i))
                Case 6
                    Accord17.Visible = True
                    Accord17.Text = TabProg(i)
                    If Langue = "fr" Then Accord17.Text = TradAcc_AnglLat(TabProg(i))
                Case 7
                    Accord18.Visible = True
                    Accord18.Text = TabProg(i)
                    If Langue = "fr" Then Accord18.Text = TradAcc_AnglLat(TabProg(i))
            End Select
        Next

    End Sub

    'Det index degré suivant le ratio des chgt de modes accords visibles
    'ATTENTION l'échelle de la liste des accords affichés est tjrs en MAJ (7eme mode) ou (3eme mode selon l'accord de base
    '(c-est à dire si l'acord original est sur un degré majeur : I, IV, V, ou sur un degré Min m :  II, III, VI)
    Public Function Det_EquivMinMaj(ByVal degré As Integer)
        ' Shifts a degree index up by two places, wrapping after VII: 0 gives 2, 4 gives 6, 5
        ' gives 0 and 6 gives 1. Any value outside 0–6, negatives included, returns 0. With no As
        ' clause the function's return type is Object.
        Select Case degré
            Case 0
                Return 2 'III
            Case 1
                Return 3 'IV
            Case 2
                Return 4 'V
            Case 3
                Return 5 'VI
            Case 4
                Return 6 'VII
            Case 5
                Return 0 'I
            Case 6
                Return 1 'II
            Case Else
                Return 0 'I
        End Select
    End Function

End Class
