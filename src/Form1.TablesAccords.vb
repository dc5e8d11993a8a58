Partial Public Class Form1
    Inherits Form

#Region "Déclaration Variables"
    '                               dans les trois formes mineures

#End Region

#Region "Fonctions"

    '**********************************************************************************
    '                               MAJ BOUTON MENU
    ' Fonction appelée par Maj_menuTON
    '********************************************************************************** 
    Public Function Maj_MenuTousAccords2(degré As Integer, Mode_ As String) As String
        Dim AccordSus4 As String
        ' n starts at -1 so the first increment gives index 0. Each entry grows TotSubst by one
        ' with ReDim Preserve.
        Dim n As Integer = -1
        Dim Mode_tous() As String
        Dim TotSubst() As String
        Dim AccordsGamme() As String
        Dim PartiesAccord As String()
        Dim Tonique As String
        Dim Tableaccord() As String 'Divise l'accord en 2  'C6(9)


        'Sépare le mode en 2 (Mode majeur =accords utilisés pour harmoniser la mélodie par dessus 
        Mode_tous = Split(Mode_, " ")
        ' Mode_ needs at least two space-separated words, such as "C Maj". The second word is
        ' tested against "Maj" and "MinM" below, and a single word fails on Mode_tous(1).
        Dim Mode As String

        '**********   Accord une octave plus basse (en 3 notes) ************************
        Mode = Harmonie.Mode(Mode_tous(0), Mode_tous(1), 3)
        ' The third argument of Harmonie.Mode sets the chord table (3, 4, 5, 6). Its text is split
        ' on "-" and indexed by degré, so degré must stay below the number of chords returned.
        AccordsGamme = Split(Mode, "-")
        'Ajout d'un accord dans TotSubst.
        n = n + 1 : ReDim Preserve TotSubst(n) : TotSubst(n) = AccordsGamme(degré)

        '**********   Accord Une octave plus basse en 4
        Mode = Harmonie.Mode(Mode_tous(0), Mode_tous(1), 4)
        AccordsGamme = Split(Mode, "-")
        n = n + 1 : ReDim Preserve TotSubst(n) : TotSubst(n) = AccordsGamme(degré)

        ''***************** a3
        Mode = Harmonie.Mode(Mode_tous(0), Mode_tous(1), 5)
        ''Split la mode et chaque mode sépare les notes par un espace.
        AccordsGamme = Split(Mode, "-") 'Crée une table pour chaque accord
        ' A "___" entry marks a degree with no chord in this table. Nothing is added for it.
        If Trim(AccordsGamme(degré)) <> "___" Then
            Dim tableTone() As String
            Dim tableQuantity() As String
            Dim ligne As String
            Dim Ton As String
            Dim Quantité As String
            Dim substitute As String
            ' Each chord is expected as "Root Quality(extension)". For "C m7(9)": Ton is "C",
            ' Quantité is "m" and substitute is "9", giving "C m9". For "C 7(9)" the quality
            ' starts with "7", so only "C 9" is built. A chord without "(" fails at
            ' Tableaccord(1).
            Tableaccord = Split(Trim(AccordsGamme(degré)), "(")
            tableTone = Split(Trim(Tableaccord(0)), " ")
            tableQuantity = Split(Trim(Tableaccord(1)), ")")
            Ton = Trim(tableTone(0))
            ' Only the first character of the quality is kept, so only a leading "m" carries into
            ' the shortened chord.
            Quantité = Strings.Left(Trim(tableTone(1)), 1)
            substitute = Trim(tableQuantity(0))
            If Quantité = "m" Then
                ligne = Ton + " " + Quantité + substitute
            Else
                ligne = Ton + " " + substitute
            End If

            ' The shortened chord is added before the full chord, so callers see the two in that
            ' order.
            n = n + 1 : ReDim Preserve TotSubst(n) : TotSubst(n) = ligne
            n = n + 1 : ReDim Preserve TotSubst(n) : TotSubst(n) = Trim(AccordsGamme(degré))
        End If

        ''**************************************************************
        Mode = Harmonie.Mode(Mode_tous(0), Mode_tous(1), 6)
        AccordsGamme = Split(Mode, "-")

        If Trim(AccordsGamme(degré)) <> "___" Then  ' F#7/11
            Dim tableinter() As String
            ' The quality is the second space-separated word. A chord with no space fails at
            ' tableinter(1).
            tableinter = Split(Trim(AccordsGamme(degré)), " ")

            ' Only these exact quality strings add anything from table 6. Any other quality adds
            ' nothing.
            Select Case tableinter(1)
                Case "m11"
                    n = n + 1 : ReDim Preserve TotSubst(n) : TotSubst(n) = Trim(AccordsGamme(degré))

                    ' Degrees are 0-based, so 1, 2 and 5 are II, III and VI. In MinM, 1 is II.
                    If ((Mode_tous(1) = "Maj") And ((degré = 1) Or (degré = 2) Or (degré = 5))) _
                            Or ((Mode_tous(1) = "MinM") And degré = 1) Then
                        'Si Maj et II, III, VI  ou Min Melodic et II alors cree F#m7/11 (B-F#m7/11)
                        Dim MotsAccord() As String
                        n = n + 1 : ReDim Preserve TotSubst(n)
                        Tableaccord = Split(Trim(AccordsGamme(degré)), "(")
                        MotsAccord = Split(Trim(Tableaccord(0)), " ")
                        ' The root is the text before "(" and its first space. The m11 chord gains
                        ' an "m7(11)" sibling on that root.
                        TotSubst(n) = MotsAccord(0) + " " + "m7(11)"
                    End If
                Case "11"
                    PartiesAccord = Split(AccordsGamme(degré), " ")
                    Tonique = PartiesAccord(0)
                    AccordSus4 = Tonique + " " + "sus4"
                    n = n + 1 : ReDim Preserve TotSubst(n) : TotSubst(n) = Trim(AccordSus4)
                    n = n + 1 : ReDim Preserve TotSubst(n) : TotSubst(n) = Trim(AccordsGamme(degré))
                Case "7M(11.0#)", "M7(11#)", "7(11)"
                    PartiesAccord = Split(Trim(AccordsGamme(degré)), "(")
                    ' PartiesAccord(1) keeps the closing parenthesis. For example, "F M7(11#)" gives
                    ' "11#)".
                    Select Case PartiesAccord(1)
                        Case "11#)", "11.0#)"
                            n = n + 1 : ReDim Preserve TotSubst(n) : TotSubst(n) = Trim(tableinter(0)) + " " + "11#"
                            n = n + 1 : ReDim Preserve TotSubst(n) : TotSubst(n) = Trim(tableinter(0)) + " " + "M7(11#)"
                        Case "11)"
                            n = n + 1 : ReDim Preserve TotSubst(n) : TotSubst(n) = Trim(tableinter(0)) + " " + "11"
                            n = n + 1 : ReDim Preserve TotSubst(n) : TotSubst(n) = Trim(tableinter(0)) + " " + "sus4"
                            n = n + 1 : ReDim Preserve TotSubst(n) : TotSubst(n) = Trim(tableinter(0)) + " " + "7Sus4"
                            n = n + 1 : ReDim Preserve TotSubst(n) : TotSubst(n) = Trim(tableinter(0)) + " " + "7(11)"
                    End Select
            End Select
        End If
        ' The list always holds the 3-note and 4-note chords first, then any table 5 and table 6
        ' entries, joined with "-".
        Return Join(TotSubst, "-")

    End Function


    '**********************************************************************************
    '                               CHAINE ACCORD
    ' donne l'accord tel qu'il est affiché dans la table
    '**********************************************************************************
    Public Function ChaineAccord(m As Integer) As String

        ChaineAccord = ""
        Dim j As Integer
        Dim i As Integer
        Dim nbacc As Integer = 0
        ' This scans 6 time points by 5 slots of measure m. Non-blank chords are joined with " / "
        ' in scan order, after TradAcc_AnglLat converts each one.
        For j = 0 To 5 'Pour chaque point temporel
            For i = 0 To 4
                'Cherche les accords renseignés pour un point dans le temps et une mesure donnée.
                If Trim(TableEventH(m, j, i).Accord) <> "" Then
                    nbacc += 1
                    If Trim(ChaineAccord) = "" Then
                        ChaineAccord = Trim(TradAcc_AnglLat(Trim(TableEventH(m, j, i).Accord)))
                    Else
                        ChaineAccord = ChaineAccord + " / " + Trim(TradAcc_AnglLat(Trim(TableEventH(m, j, i).Accord)))
                    End If
                End If

            Next
        Next
        ' One alignment is used when exactly one chord is found. Another is used for none or
        ' several. The function sets this cell of Grid2 as well as returning text.
        If nbacc = 1 Then
            Grid2.Cell(1, m).Alignment = 10
        Else
            Grid2.Cell(1, m).Alignment = 6
        End If
        ChaineAccord = Trim(ChaineAccord)

    End Function
    '***************************************************************
    '** Det_NbDivisionMesure
    ' retourne le nombre de divisions par mesure pour les déplacements des lignes de rythme
    ' INPUT   : rien
    ' OUTPUT  : Nbre de divisions par mesure
    '***************************************************************
    Public Function Det_NbDivisionMesure() As String

        ' With a denominator of 4, the count is doubled: 3/4 gives 6. Any other denominator
        ' returns the numerator: 6/8 gives 6. The Integer result is returned as a String.
        If Dénominateur = 4 Then
            Det_NbDivisionMesure = Numérateur * 2
        Else
            Det_NbDivisionMesure = Numérateur
        End If
    End Function
    '***********************************************************************************************
    ' APPELEE Par MAJ_MenuTous
    ' Fonction qui met à jour les étiquettes avec les accords de la gamme selon le type choisi par l'utilisateur.
    ' Lit la table TableGlobalAcc
    ' INPUT   :TYP:  type d'accord
    ' OUTPUT  : TableGlobalAcc : 0= Maj;1=MinH ;2=MinM
    '************************************************************************************************
    Public Sub Maj_TabTons(Typ As Integer)

        ' TabTons holds 21 labels. Labels 0-6 show row 0, 7-13 row 1 and 14-20 row 2 of
        ' TableGlobalAcc, and the column is k minus the row start. Typ is the first index, 0 to 3.
        Dim k As Integer
        For k = 0 To 6

            TabTons(k).Text = TradEventHLat(TableGlobalAcc(Typ, 0, k))
        Next
        'Met en ordre les accords pour chaque position
        'Pour chaque position, 7 accords 
        '1ere position
        For k = 7 To 13
            'These are chords and they get translated from English to Latin
            TabTons(k).Text = TradEventHLat(TableGlobalAcc(Typ, 1, k - 7))
        Next

        '2e position
        For k = 14 To 20
            TabTons(k).Text = TradEventHLat(TableGlobalAcc(Typ, 2, k - 14))
        Next

    End Sub
    ''' <summary>
    ''' This uses the same layout for 42 labels over the six rows of TableGlobalAccVoisin. Rows 0-2
    ''' come from the major key and 3-5 from the minor key.
    ''' </summary>
    Public Sub Maj_TabTonsVoisins(Typ As Integer)


        Dim k As Integer
        For k = 0 To 6
            TabTonsVoisins(k).Text = TradEventHLat(TableGlobalAccVoisin(Typ, 0, k))
        Next


        '1ere ligne Maj 
        For k = 7 To 13
            TabTonsVoisins(k).Text = TradEventHLat(TableGlobalAccVoisin(Typ, 1, k - 7))
        Next
        '2e ligne
        For k = 14 To 20
            TabTonsVoisins(k).Text = TradEventHLat(TableGlobalAccVoisin(Typ, 2, k - 14))

        Next

        '3e ligne
        For k = 21 To 27
            TabTonsVoisins(k).Text = TradEventHLat(TableGlobalAccVoisin(Typ, 3, k - 21))
        Next
        '4e 
        For k = 28 To 34
            TabTonsVoisins(k).Text = TradEventHLat(TableGlobalAccVoisin(Typ, 4, k - 28))

        Next

        '5e
        For k = 35 To 41
            TabTonsVoisins(k).Text = TradEventHLat(TableGlobalAccVoisin(Typ, 5, k - 35))
        Next

    End Sub


    '**********************************************************************************
    '                               MAJ_TableGlobalAcc
    ' Alimente la tableTableGloAcc qui contient les accords d'une gamme,
    ' mode par mode
    '********************************************************************************** 
    Public Sub Maj_TableGlobalAcc(tona As String, tonaMin As String)
        Dim taba() As String
        Dim i As Integer
        Dim m As Integer
        ' The first index m - 3 runs 0 to 3 for Mode2 sizes 3 to 6. The second index is 0 for Maj
        ' of tona, 1 for MinH and 2 for MinM of tonaMin. Mode2 must return at least 7
        ' "-"-separated chords.
        For m = 3 To 6
            'Maj -Mode Majeur, Min-Melodic (Note from major), MinH - Harmonic (Note from minor),
            taba = Split(Mode2(Trim(tona), "Maj", m, False), "-") 'into a New table containing chords
            For i = 0 To 6
                'For each positin in the table, put the chord in the new Table (tablglobalAcc containing mode maj, min )
                TableGlobalAcc(m - 3, 0, i) = taba(i) '
            Next

        Next
        '2e colonne : mode mineur harmonique
        For m = 3 To 6
            taba = Split(Mode2(Trim(tonaMin), "MinH", m, False), "-")
            For i = 0 To 6
                TableGlobalAcc(m - 3, 1, i) = taba(i)
            Next

        Next
        '3e colonne : mode mineur mélodique
        For m = 3 To 6
            taba = Split(Mode2(Trim(tonaMin), "MinM", m, False), "-")
            For i = 0 To 6
                TableGlobalAcc(m - 3, 2, i) = taba(i)
            Next
        Next

    End Sub
    '**********************************************************************************
    '                               MAJ_TableGlobalAccVoisin
    ' Alimente la tableTableGloAcc qui contient les accords d'une gamme,
    ' avec voisin, mode par mode
    '********************************************************************************** 
    Public Sub Maj_TableGlobalAccVoisin(tona As String, tonaMin As String)
        Dim taba
        Dim i As Integer
        Dim m As Integer
        Dim t As Integer
        Dim tonD As String
        Dim tonV As String
        Dim tonMaj As String = Trim(tona)
        Dim tonMin As String = Trim(tonaMin)
        ' The major key is respelled before Mode2, e.g. "Db" becomes "C#".
        tonMaj = Det_TonStandardMaj(Trim(tonMaj)) 'Ensure flats
        For t = 3 To 6
            'For each chord, determine the chords of each Key.
            taba = Split(Mode2(Trim(tonMaj), "Maj", t, True), "-")
            For i = 0 To 6
                TableGlobalAccVoisin(t - 3, 0, i) = taba(i)

            Next
        Next


        ' The neighbour keys come from NoteInterval on the LCaseBémol form of the untrimmed tona.
        ' Interval "4" fills row 1 and "5" fills row 2. Each result is turned back with UCaseBémol
        ' and respelled.
        tonD = NoteInterval(LCaseBémol(tona), "4")
        tonD = UCaseBémol(tonD) 'correct for Dbémol
        tonD = Det_TonStandardMaj(Trim(tonD))
        For m = 3 To 6
            taba = Split(Mode2(Trim(tonD), "Maj", m, True), "-")
            For i = 0 To 6
                TableGlobalAccVoisin(m - 3, 1, i) = taba(i)

            Next
        Next

        tonV = NoteInterval(LCaseBémol(tona), "5")
        tonV = UCaseBémol(tonV) 'correct for Abémol
        tonV = Det_TonStandardMaj(Trim(tonV))
        For m = 3 To 6
            taba = Split(Mode2(Trim(tonV), "Maj", m, True), "-")
            For i = 0 To 6
                TableGlobalAccVoisin(m - 3, 2, i) = taba(i)

            Next
        Next
        '1ere ligne mode min 
        tonMin = Det_TonStandardMin(Trim(tonMin))
        ' The minor rows respell with Det_TonStandardMin, which turns flats into sharps ("Eb"
        ' becomes "D#"). All three minor rows use MinH.
        For m = 3 To 6
            taba = Split(Mode2(Trim(tonMin), "MinH", m, True), "-")
            For i = 0 To 6
                TableGlobalAccVoisin(m - 3, 3, i) = taba(i)
            Next
        Next

        '2e ligne mode min 
        tonD = NoteInterval(LCaseBémol(tonaMin), "4")
        tonD = UCaseBémol(tonD) 'correct for Dbémol
        tonD = Det_TonStandardMin(Trim(tonD))
        For m = 3 To 6
            taba = Split(Mode2(Trim(tonD), "MinH", m, True), "-")
            For i = 0 To 6
                TableGlobalAccVoisin(m - 3, 4, i) = taba(i)
            Next
        Next

        tonV = NoteInterval(LCaseBémol(tonaMin), "5")
        tonV = UCaseBémol(tonV) 'correct for Abémol
        tonV = Det_TonStandardMin(Trim(tonV))
        For m = 3 To 6
            taba = Split(Mode2(Trim(tonV), "MinH", m, True), "-")
            For i = 0 To 6
                TableGlobalAccVoisin(m - 3, 5, i) = taba(i)
            Next
        Next
        ' The form is repainted once, after all six rows are filled.
        Me.Refresh()

    End Sub
    '***********************************************************************************************
    ' Det_TonStandardMaj
    ' Ramène le ton à son écriture standard en majeur
    ' INPUT   : Ton
    ' OUTPUT  : ton converti
    '************************************************************************************************
    Public Function Det_TonStandardMaj(Ton As String) As String

        ' The key is matched exactly and is case-sensitive. Only Case Else trims. Db/Gb become
        ' sharps and A#/D#/G# become flats, e.g. "A#" gives "Bb".
        Select Case Ton
            Case "Db"
                Det_TonStandardMaj = "C#"
            Case "Gb"
                Det_TonStandardMaj = "F#"
            Case "A#"
                Det_TonStandardMaj = "Bb"
            Case "D#"
                Det_TonStandardMaj = "Eb"
            Case "G#"
                Det_TonStandardMaj = "Ab"
            Case Else
                Det_TonStandardMaj = Trim(Ton)
        End Select
    End Function
    '***********************************************************************************************
    ' Det_TonStandardMin
    ' Transforme les bémol en Diese
    ' INPUT   : Ton
    ' OUTPUT  : ton converti
    '************************************************************************************************
    Public Function Det_TonStandardMin(Ton As String)

        ' Every flat in the list becomes its sharp, e.g. "Bb" gives "A#". The function is declared
        ' without As, so it returns Object.
        Select Case Ton
            Case "Bb"
                Det_TonStandardMin = "A#"
            Case "Eb"
                Det_TonStandardMin = "D#"
            Case "Ab"
                Det_TonStandardMin = "G#"
            Case "Db"
                Det_TonStandardMin = "C#"
            Case "Gb"
                Det_TonStandardMin = "F#"
            Case Else
                Det_TonStandardMin = Trim(Ton)
        End Select


    End Function
    '***********************************************************************************************
    '** RAZ_AccTransit

    ' Objectif         : Met a false l'acces à visible de la table accord.
    '******************************************************************************************
    Sub RAZ_AccTransit()
        Dim i As Integer
        ' Only marks 0 to 34 are hidden.
        For i = 0 To 34
            'Met a false
            TabTonsVoisinsMarq(i).Visible = False
        Next
    End Sub
    '**********************************************************************************
    '                               Notes_ Menu3
    '********************************************************************************** 
    Private Sub NotesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Menu3notes.Click

        Dim i As Integer 'Numéro de carrée
        Dim j As Integer 'Ligne de TableGlobalAcc de 0 à 2
        Dim k As Integer
        Dim l As Integer 'Index colonne de la table TableGlobalACC

        ' For each of the 21 squares, Det_LigneTableGlobale gives row j (0-2) and k is the
        ' position within that row's 7. The degree label at k then picks column l, so the column
        ' follows the displayed label rather than the square.
        For i = 0 To 20
            'TableGlobalACC 0 to 2
            j = Det_LigneTableGlobale(i)
            Select Case j
                Case 0
                    ' Numéro Etiquette de 0 à 6 donc convertit numéro etiquette par k
                    k = i
                Case 1
                    k = i - 7
                Case 2
                    k = i - 14
            End Select

            Dim Etiquette As String = TabTonsDegrés(k).Text 'ex: 6M etiquette de degré

            l = Det_IndexDegré(Etiquette) 'Index de colonne de la table TableGlobalACC
            ' First index 0 is the table built with Mode2 size 3. The text is placed as stored,
            ' with no TradEventHLat.
            TabTons(i).Text = TableGlobalAcc(0, j, l)
            'TypeAcc
            TableCoursAcc(j, l).TyAcc = Menu3notes.Text
            TableCoursAcc(j, l).Accord = Trim(TabTons(i).Text)
        Next
    End Sub
    '**********************************************************************************
    '                               Notes_ Menu3
    '********************************************************************************** 
    Public Sub Menu3_notes()
        Dim i As Integer 'Numéro de carrée
        Dim j As Integer 'Ligne de TableGlobalAcc de 0 à 2
        Dim k As Integer 'Index degré de 0 à 6
        Dim l As Integer 'Index colonne de la table TableGlobalACC
        For i = 0 To 20
            'TableGlobalACC 0 to 2
            j = Det_LigneTableGlobale(i)
            Select Case j
                Case 0
                    ' Numéro Etiquette de 0 à 6 donc convertit numéro etiquette par k
                    k = i
                Case 1
                    k = i - 7
                Case 2
                    k = i - 14
            End Select

            Dim Etiquette As String = TabTonsDegrés(k).Text 'ex: 6M etiquette de degré

            l = Det_IndexDegré(Etiquette) 'Index de colonne de la table TableGlobalACC
            'Place l'accord dans le carré
            TabTons(i).Text = TradEventHLat(TableGlobalAcc(0, j, l))
            'TypeAcc
            TableCoursAcc(j, l).TyAcc = Menu3notes.Text
            ' Accord stores the displayed text after TradEventHLat has translated it.
            TableCoursAcc(j, l).Accord = Trim(TabTons(i).Text)
        Next

    End Sub
    '**********************************************************************************
    '                               Accord pour Cadence Mixte
    ' Spécial : Demi cadence lydienne
    ' Doit transformer ton degré en mode mineur ou majeur selon le contenu de la combobox 
    ' cadencehiatus seulement en mode demi cadence lydienne
    '********************************************************************************** 
    Public Function AccordPourCadenceMixte(ind As Integer, TYaccord As Integer) As String


        ' This returns "" unless ComboBox4 shows "Hispanique" or "Hispanic" and label ind is V,
        ' IV, III or VI. V and IV read row 0 by Det_IndexDegré. III and VI read row 1 by
        ' Det_IndexDegréMin.
        AccordPourCadenceMixte = ""
        Dim etiquette As String
        Dim IndexT As Integer
        'Transforme en mineur ton accord
        Select Case Trim(ComboBox4.Text)
            Case "Hispanique", "Hispanic"
                'Demi cade lydienne
                'ind - nombre de degré donc 0 à 4
                etiquette = TabCadDegrés(ind).Text
                If Trim(etiquette) <> "" Then
                    'Réparatition des Accord mineur et majeur par ligne
                    IndexT = Det_IndexDegréMin(etiquette)

                    Select Case Trim(etiquette)
                        Case "V", "IV"
                            'accord majeur
                            IndexT = Det_IndexDegré(etiquette)
                            AccordPourCadenceMixte = CAD_TableGlobalAcc(TYaccord, 0, IndexT)
                        Case "III", "VI"
                            'accord mineur
                            IndexT = Det_IndexDegréMin(etiquette)
                            AccordPourCadenceMixte = CAD_TableGlobalAcc(TYaccord, 1, IndexT)
                    End Select
                End If
            Case Else
        End Select


    End Function
    '**********************************************************************************
    '                               Accord pour Cadence Menu3_notes
    '********************************************************************************** 
    Public Sub CAD_Menu3_notes()
        Dim IndexDeg As Integer

        ' Earlier marking colours are cleared before new chords are placed.
        Cad_RAZ_CouleurMarquée()

        'Pour chaque étiquette
        For i = 0 To 4
            Dim etiquette As String = TabCadDegrés(i).Text
            If Trim(etiquette) <> "" Then
                If Cad_OrigineAccord = Modes.Cadence_Mixte Then
                    'Récupéres index degré
                    'Mixte - mettre des accords mineurs et majeurs
                    Select Case Trim(etiquette)
                        Case "V", "IV"
                            'accord majeur
                            IndexDeg = Det_IndexDegré(etiquette)
                        Case "VI", "III"
                            ' The slot of CAD_LabelCours: VI as minor I (0), III as major III (2),
                            ' since minor V (4) is the slot of V.
                            IndexDeg = Calc_CadDegrés(etiquette)
                    End Select


                Else
                    'Récupéres index degré
                    IndexDeg = Det_IndexDegré(etiquette)

                End If

                'Génére l'accord, le stocke dans l'étiquette et dans la table des accords
                'Section propre au mode cadec mixte
                If Cad_OrigineAccord = Modes.Cadence_Mixte Then

                    ' The chord size is ComboBox6.SelectedIndex. It is -1 when nothing is
                    ' selected.
                    TabCad(i).Text = TradEventHLat(AccordPourCadenceMixte(i, ComboBox6.SelectedIndex))

                Else

                    ' A major cadence reads row 0. A minor cadence recomputes the index with
                    ' Det_IndexDegréMin and reads row 1. First index 0 is the 3-note table.
                    If Cad_OrigineAccord = Modes.Cadence_Majeure Then
                        'Majeur
                        TabCad(i).Text = TradEventHLat(CAD_TableGlobalAcc(0, 0, IndexDeg))
                    Else
                        'Mineur
                        IndexDeg = Det_IndexDegréMin(etiquette)
                        TabCad(i).Text = TradEventHLat(CAD_TableGlobalAcc(0, 1, IndexDeg))

                    End If

                End If
                ' CAD_TableCoursAcc is indexed by degree index, not by label position. The Latin
                ' label is converted back with TradAcc_LatAngl before storing.
                CAD_TableCoursAcc(IndexDeg).TyAcc = Menu3notes.Text
                CAD_TableCoursAcc(IndexDeg).Accord = TradAcc_LatAngl(Trim(TabCad(i).Text))

            End If
        Next

    End Sub
    '**********************************************************************************
    '                               Accord pour Cadence Menu4_notes
    '********************************************************************************** 
    Public Sub CAD_Menu4_notes()
        Dim IndexDeg As Integer

        Cad_RAZ_CouleurMarquée()

        'Pour chaque étiquette 
        For i = 0 To 4
            Dim etiquette As String = TabCadDegrés(i).Text
            If Trim(etiquette) <> "" Then

                'Récupéres index degré
                IndexDeg = Det_IndexDegré(etiquette)
                ' Mixed cadence: the same slots as the three-note routine (VI in slot 0).
                If Cad_OrigineAccord = Modes.Cadence_Mixte Then IndexDeg = Calc_CadDegrés(etiquette)

                'Génére l'accord, le stocke dans l'étiquette et dans la table des accords
                'Section propre au mode cadec mixte
                If Cad_OrigineAccord = Modes.Cadence_Mixte Then
                    ' Transforme en mineur ton accord
                    TabCad(i).Text = TradEventHLat(AccordPourCadenceMixte(i, ComboBox6.SelectedIndex))

                Else
                    'Les deux autres cad majeure ou mineure
                    If Cad_OrigineAccord = Modes.Cadence_Majeure Then
                        'cadence majeure
                        TabCad(i).Text = TradEventHLat(CAD_TableGlobalAcc(1, 0, IndexDeg))
                    Else
                        'cadence mineure
                        IndexDeg = Det_IndexDegréMin(etiquette)
                        ' First index 1 is the 4-note table. In mixed mode the size still comes
                        ' from ComboBox6, not from this menu.
                        TabCad(i).Text = TradEventHLat(CAD_TableGlobalAcc(1, 1, IndexDeg))
                    End If
                End If
                CAD_TableCoursAcc(IndexDeg).TyAcc = Menu4Notes.Text
                CAD_TableCoursAcc(IndexDeg).Accord = TradAcc_LatAngl(Trim(TabCad(i).Text))
            End If
        Next


    End Sub
    '**********************************************************************************
    '                               Notes_ Menu4
    '********************************************************************************** 
    Private Sub NotesToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles Menu4Notes.Click

        Dim i As Integer 'Numéro de carrée
        Dim j As Integer 'Ligne de TableGlobalAcc de 0 à 2
        Dim k As Integer
        Dim l As Integer 'Index colonne de la table TableGlobalACC


        'Determine index degré as k
        For i = 0 To 20
            'TableGlobalACC 0 to 2
            j = Det_LigneTableGlobale(i)
            Select Case j
                Case 0
                    ' Numéro Etiquette de 0 à 6 donc convertit numéro etiquette par k
                    k = i
                Case 1
                    k = i - 7
                Case 2
                    k = i - 14
            End Select

            'Récupération of the Roman numeral
            Dim Etiquette As String = TabTonsDegrés(k).Text 'ex: 6M etiquette de degré

            ' First index 1 is the table built with Mode2 size 4, placed without TradEventHLat.
            l = Det_IndexDegré(Etiquette) 'Index de colonne de la table TableGlobalACC

            ''TabTons(0 à 20)
            TabTons(i).Text = TableGlobalAcc(1, j, l)
            'TypeAcc
            TableCoursAcc(j, l).TyAcc = Menu4Notes.Text
            TableCoursAcc(j, l).Accord = Trim(TabTons(i).Text)
        Next

    End Sub
    '**********************************************************************************
    '                               Notes_ Menu4
    '********************************************************************************** 
    Public Sub Menu4_notes()
        Dim i As Integer 'Numéro de carrée
        Dim j As Integer 'Ligne de TableGlobalAcc de 0 à 2
        Dim k As Integer 'Index degré de 0 à 6
        Dim l As Integer 'Index colonne de la table TableGlobalACC
        For i = 0 To 20
            'TableGlobalACC 0 to 2
            j = Det_LigneTableGlobale(i)
            Select Case j
                Case 0
                    ' Numéro Etiquette de 0 à 6 donc convertit numéro etiquette par k
                    k = i
                Case 1
                    k = i - 7
                Case 2
                    k = i - 14
            End Select

            Dim Etiquette As String = TabTonsDegrés(k).Text 'ex: 6M etiquette de degré

            l = Det_IndexDegré(Etiquette) 'Index de colonne de la table TableGlobalACC
            'Place l'accord dans le carré
            TabTons(i).Text = TradEventHLat(TableGlobalAcc(1, j, l))
            'TypeAcc
            TableCoursAcc(j, l).TyAcc = Menu4Notes.Text
            ' This stores the translated label text, and the type comes from the menu item text.
            TableCoursAcc(j, l).Accord = Trim(TabTons(i).Text)
        Next

    End Sub
#End Region

End Class
