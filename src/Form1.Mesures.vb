Imports System.Threading
Imports FlexCell
Imports Midi
Imports System.Runtime.CompilerServices
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'True  : Demande d'affichage d'un nouvel événement Harmonique.
    'False : Affichage en cours du (des) Temps Harmoniques correspondants à la mesure.
    'True  : On appuie sur le bouton Stop.
    'False : Pas de demande d'arret du recalcul.


    '----------------------------------------------------------------------------------------
    ' Notions d'entrée de la Mélodie .
    '----------------------------------------------------------------------------------------

    Private Sub Notes9eToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles MenuNotes9.Click
        Dim i As Integer
        Dim idx_Degré As Integer
        Dim idx_Gamme As Integer
        Dim Deg As String
        Dim Num_Degré As Integer
        ' The 21 labels form three rows of seven degrees. Subtracting 7 × row gives the degree
        ' label, e.g. i = 9 in row 1 reads TabTonsDegrés(2). For any row value other than 0, 1 or
        ' 2, idx_Degré keeps the previous iteration's value.
        For i = 0 To 20
            idx_Gamme = Det_LigneTableGlobale(i)
            Select Case idx_Gamme
                Case 0 : idx_Degré = i
                Case 1 : idx_Degré = i - 7
                Case 2 : idx_Degré = i - 14
            End Select
            Deg = TabTonsDegrés(idx_Degré).Text
            Num_Degré = Det_IndexDegré(Deg)
            ' First index 2 selects the table used for the ninth; the eleventh handler uses 3. The
            ' label is updated first, and its trimmed text is what gets stored in TableCoursAcc.
            TabTons(i).Text = TableGlobalAcc(2, idx_Gamme, Num_Degré)
            TableCoursAcc(idx_Gamme, Num_Degré).TyAcc = MenuNotes9.Text
            TableCoursAcc(idx_Gamme, Num_Degré).Accord = Trim(TabTons(i).Text)
        Next
    End Sub

    Private Sub Notes11eToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles MenuNotes11.Click
        Dim i As Integer
        Dim idx_Degré As Integer
        Dim idx_Gamme As Integer
        Dim Deg As String
        Dim Num_Degré As Integer
        For i = 0 To 20
            idx_Gamme = Det_LigneTableGlobale(i)
            Select Case idx_Gamme
                Case 0 : idx_Degré = i
                Case 1 : idx_Degré = i - 7
                Case 2 : idx_Degré = i - 14
            End Select
            Deg = TabTonsDegrés(idx_Degré).Text
            Num_Degré = Det_IndexDegré(Deg)
            ' Same steps as the ninth handler but reads table index 3.
            TabTons(i).Text = TableGlobalAcc(3, idx_Gamme, Num_Degré)
            TableCoursAcc(idx_Gamme, Num_Degré).TyAcc = MenuNotes11.Text
            TableCoursAcc(idx_Gamme, Num_Degré).Accord = Trim(TabTons(i).Text)
        Next
    End Sub

    Private Sub ToolStripMenuItem10_Click(sender As System.Object, e As System.EventArgs) Handles OctavePlus1.Click
        OctavePlus1.Checked = True
        Octave0.Checked = False
        OctaveMoins1.Checked = False
        OctaveMoins2.Checked = False
        Maj_ChoixOctave(0, "+1")
    End Sub

    Private Sub ToolStripMenuItem11_Click(sender As System.Object, e As System.EventArgs) Handles Octave0.Click
        OctavePlus1.Checked = False
        Octave0.Checked = True
        OctaveMoins1.Checked = False
        OctaveMoins2.Checked = False
        Maj_ChoixOctave(1, "0")
    End Sub

    Private Sub ToolStripMenuItem12_Click(sender As System.Object, e As System.EventArgs) Handles OctaveMoins1.Click
        OctavePlus1.Checked = False
        Octave0.Checked = False
        OctaveMoins1.Checked = True
        OctaveMoins2.Checked = False
        Maj_ChoixOctave(2, "-1")
    End Sub

    Private Sub OctaveMoins2_Click(sender As System.Object, e As System.EventArgs) Handles OctaveMoins2.Click
        OctavePlus1.Checked = False
        Octave0.Checked = False
        OctaveMoins1.Checked = False
        OctaveMoins2.Checked = True
        Maj_ChoixOctave(3, "-2")
    End Sub

    ''' <summary>
    ''' OctaveChoisie and Octave must describe the same choice; the menu handlers pair 0/"+1",
    ''' 1/"0", 2/"-1", 3/"-2". Only labels currently painted red are changed; if none is red,
    ''' nothing happens.
    ''' </summary>
    Public Sub Maj_ChoixOctave(ByVal OctaveChoisie As Integer, ByVal Octave As String)
        Dim i As Integer
        Dim Gamme As Integer
        Dim Degré As Integer
        For i = 0 To 20
            If TabTons(i).BackColor = Color.Red Then
                Gamme = Det_LigneTableGlobale(i)
                ' Here the degree comes from the label position, not from the degree label text as
                ' in the chord-extension handlers.
                Degré = Det_IndexDegré2(i)
                TableCoursAcc(Gamme, Degré).OctaveChoisie = OctaveChoisie
                TableCoursAcc(Gamme, Degré).Octave = Octave
            End If
        Next
    End Sub


    Private Sub Button19_Click(sender As Object, e As EventArgs)
        Dim Modulation As Object()
        Modulation = Split(Trim(ComboBox1.Text), " ")
        Modulation(0) = LCaseBémol(Modulation(0))
        Dim idxTona As Integer = Det_Modulation(Modulation(0), "4")

        ComboBox1.SelectedIndex = idxTona
    End Sub

    Private Sub Button20_Click(sender As Object, e As EventArgs)
        Dim Modulation As Object()
        Modulation = Split(Trim(ComboBox1.Text), " ")
        Modulation(0) = LCaseBémol(Modulation(0))
        Dim idxTona As Integer = Det_Modulation(Modulation(0), "5")

        ComboBox1.SelectedIndex = idxTona
    End Sub

    Public Sub EVT_Mesure()
        CallB_Aff_Mesure = True
    End Sub

    Public Sub EVT_Accord()
        CallB_Aff_Accord = True
    End Sub

    Public Sub EVT_Gamme()
        CallB_Aff_Gamme = True
    End Sub

    Public Sub EVT_Métronome()

    End Sub

    Public Sub Maj_DicoNotes()
        'Crée un Dictionnaire de toutes les notes jouables par les instruments et un index d'octave.
        'Le but est de convertir le symbole de la note en son numéro de voix MIDI.

        Dim ListeDico As New List(Of NoteOctaves)
        Dim Notes(11) As String
        Dim idx_Note, NumMidi As Integer
        Dim idx_Octave As Integer
        Dim nao, naoo As New NoteOctaves
        Dim nbo, nboo As New NoteOctaves
        Dim nco, ncoo As New NoteOctaves
        Dim ndo, ndoo As New NoteOctaves
        Dim neo, neoo As New NoteOctaves
        Dim nfo As New NoteOctaves
        Dim ngo As New NoteOctaves

        ' Only the position in this list matters: entry n is paired with Notes(n) below, whatever
        ' the variable name.
        ListeDico.Add(nao)
        ListeDico.Add(naoo)
        ListeDico.Add(nbo)
        ListeDico.Add(nboo)
        ListeDico.Add(nco)
        ListeDico.Add(ncoo)
        ListeDico.Add(ndo)
        ListeDico.Add(ndoo)
        ListeDico.Add(neo)
        ListeDico.Add(neoo)
        ListeDico.Add(nfo)
        ListeDico.Add(ngo)

        Notes(0) = "c"
        Notes(1) = "c#"
        Notes(2) = "d"
        Notes(3) = "d#"
        Notes(4) = "e"
        Notes(5) = "f"
        Notes(6) = "f#"
        Notes(7) = "g"
        Notes(8) = "g#"
        Notes(9) = "a"
        Notes(10) = "a#"
        Notes(11) = "b"

        ' Each pitch class gets eleven MIDI numbers, one per octave index 0 to 10: value = class +
        ' 12 × octave. So "a" (9) at octave 4 gives 57, and the values run from 0 up to 131.
        For idx_Note = 0 To 11
            NumMidi = idx_Note
            For idx_Octave = 0 To 10
                ListeDico(idx_Note).Toctave(idx_Octave) = NumMidi
                NumMidi = NumMidi + 12
            Next
            DicoNotes.Add(Notes(idx_Note), ListeDico(idx_Note))
            Select Case Notes(idx_Note)
                ' Flat names are extra keys pointing at the same NoteOctaves object as their
                ' sharp, so "db" and "c#" resolve to identical numbers. Only these five flats are
                ' added; "cb", "fb", "e#" and "b#" are not keys.
                Case "c#"
                    DicoNotes.Add("db", ListeDico(idx_Note))
                Case "d#"
                    DicoNotes.Add("eb", ListeDico(idx_Note))
                Case "f#"
                    DicoNotes.Add("gb", ListeDico(idx_Note))
                Case "g#"
                    DicoNotes.Add("ab", ListeDico(idx_Note))
                Case "a#"
                    DicoNotes.Add("bb", ListeDico(idx_Note))
            End Select
        Next

    End Sub

    ''' <summary>
    ''' Bloque annexe. On appuie sur un bouton FIN pour demander l'arret du programme.
    ''' </summary>
    Public Sub FIN()
        ' The remote message goes out before the notes are turned off and before Fermer_MIDI runs.
        If Remote.Checked Then Send_CTRL55_Remote()
        ToutesNotesOff()
        Tempo_Aff_EventH.Enabled = False
        Tempo_Aff_EventH.Stop()
        CallB_Aff_Acc = False
        CallB_Aff_NumMes = False
        CallB_Aff_FIN = False
        Init_CTRLMIDI2()
        Fermer_MIDI()
        PlayMidi.Enabled = True
        Transport.Button1.Enabled = True
        SortieMidi(ChoixSortieMidi).SilenceAllNotes()
    End Sub

    ''' <summary>
    ''' Unlike FIN, this sends no remote message, skips Init_CTRLMIDI2 and leaves the PlayMidi and
    ''' Transport buttons as they are.
    ''' </summary>
    Public Sub StopRecalcul()
        '  Si l'application est interrompue pendant l'affichage d'une MesureH (4 temps). Il faut arrêter l'affichage.
        ToutesNotesOff()
        Tempo_Aff_EventH.Enabled = False
        Tempo_Aff_EventH.Stop()
        CallB_Aff_Acc = False
        CallB_Aff_NumMes = False
        CallB_Aff_FIN = False
        Fermer_MIDI()
        SortieMidi(ChoixSortieMidi).SilenceAllNotes()
    End Sub

    Public Sub MenuContextGrid2Grid3(ByVal m As Integer, ByVal t As Integer, ByVal ct As Integer)
        Dim Initial_AccordMeH As String
        '-----------------------------------------------------------
        ' Affichage de l'accord du Menu Context sur Grid2 et Grid3.
        '-----------------------------------------------------------
        Initial_AccordMeH = TableEventH(m, t, ct).Accord
        If Trim(Initial_AccordMeH) <> "" Then     'exécution uniquement si l'accord n'est pas vide. Pas de remplacement par un accord blanc.
            ContextMenu3Accord.Text = Trim(Initial_AccordMeH)
            ' In French this replaces the text set on the line above with the translated chord
            ' name.
            If Langue = "fr" Then ContextMenu3Accord.Text = TradAcc_AnglLat(Trim(Initial_AccordMeH))
            Maj_TousAccordsMnContext3(m, t, ct)
        End If
    End Sub


    ''' <summary>
    ''' Tous les événements harmoniques affichés doivent contenir au moins un accord. Dans le cas contraire, cela implique une erreur de conception.
    ''' </summary>
    ''' <param name="m">L'index de la mesure.</param>
    ''' <returns>
    ''' En cas d'absence d'accord : Chaine vide.
    ''' En cas de présence d'un accord : Renvoi les index correspondants à : Mesure, Ligne et colonne de l'accord.
    ''' </returns>
    ''' <remarks>Ce processus n'a de sens que si l'on se trouve en écoute ou en calcul de l'Arpégiateur.</remarks>
    Public Function Det_AccordDsMesure(ByVal m As Integer) As String
        Dim Res As String
        Dim Ligne As Integer
        Dim Col As Integer
        Dim Trouvé As Boolean

        Res = ""
        Trouvé = False
        For Ligne = 0 To UBound(TableEventH, 2)
            For Col = 0 To UBound(TableEventH, 3)
                If Trim(TableEventH(m, Ligne, Col).Accord) <> "" Then
                    Res = Trim(Str(m)) & " " & Trim(Str(Ligne)) & " " & Trim(Str(Col))
                    Trouvé = True
                    Exit For
                End If
            Next
            If Trouvé Then Exit For
        Next
        Return Res
    End Function

    Public Sub Maj_PropriétésEntrée2()
        ''------------------------------------------------------------------
        ''----------- Renseigne notions d'entrée de la Mélodie
        ''------------------------------------------------------------------
        Dim Tab_Origine As Integer
        Dim Origine As Modes

        Tab_Origine = TabControl2.SelectedIndex
        ' Tabs whose Tag equals 1 take the cadence origin; all others take OrigineAccord.
        If TabControl2.TabPages(Tab_Origine).Tag = 1 Then
            'Gammes Cadence Majeure et Mineure
            Origine = Cad_OrigineAccord
        Else
            Origine = OrigineAccord
        End If

        'Renseigner les différentes propriétés.
        Entrée_Accord = AccordMarqué        'On ne peut pas extraire ce terme de l'ComboBox1.text (Expr° romaine).

        'Seulement si le Tab En Cours est un Tab Gammes
        Select Case Origine
            Case Harmonie.Modes.Majeur, Harmonie.Modes.Cadence_Majeure
                Entrée_Gamme = Trim(Det_TonaCours2() & " Maj")
            Case Harmonie.Modes.MineurH, Harmonie.Modes.Cadence_Mineure
                Entrée_Gamme = Trim(Det_TonaMinCours2() & " MinH")
            Case Harmonie.Modes.MineurM
                Entrée_Gamme = Trim(Det_TonaMinCours2() & " MinM")
        End Select

        Dim Tonali As String
        Dim Long_Tonal As Integer
        Tonali = Trim(ComboBox1.Text)
        Long_Tonal = Tonali.Length
        ' Drops the last two characters of the trimmed key text; a 5-character text keeps its
        ' first 3. Text shorter than 2 characters makes Strings.Left throw ArgumentException.
        Entrée_Tonalité = Strings.Left(Trim(ComboBox1.Text), Long_Tonal - 2)

        Entrée_Mode = Entrée_Gamme

    End Sub

    Public Function Trad_DegréRomains(ByVal Num As Integer) As String
        Dim Res As String
        Res = "I"
        ' Num is 0-based; values outside 0 to 6 return "I".
        Select Case Num
            Case 0 : Res = "I"
            Case 1 : Res = "II"
            Case 2 : Res = "III"
            Case 3 : Res = "IV"
            Case 4 : Res = "V"
            Case 5 : Res = "VI"
            Case 6 : Res = "VII"
        End Select
        Return Res
    End Function

    ''' <summary>
    ''' Détermine le Numérateur de la mesure (nombre de Temps dans la Mesure).
    ''' </summary>
    ''' <returns>Retourne le Numérateur.</returns>
    Public Function Det_NbTempsMesure() As Integer
        Select Case Dénominateur
            Case 4 : Return Numérateur
            ' x/8 counts beats of three eighths: 6/8 gives 2, 9/8 gives 3, 12/8 gives 4, and 7/8
            ' gives 2 after CInt rounds 2.33. Any denominator other than 4 or 8 returns -1, which
            ' callers must check.
            Case 8 : Return CInt(Numérateur / 3)
        End Select
        Return -1
    End Function

    ''' <summary>
    ''' Nb Div + 1.
    ''' </summary>
    Public Function Det_NbDivTemps() As Integer
        ' Returns -1 for denominators other than 4 or 8.
        Select Case Dénominateur
            Case 4 : Return 2
            Case 8 : Return 3
        End Select
        Return -1
    End Function

    ''' <summary>
    ''' Cas particulier d'une mesure impaire composée d'au moins 5 éléments. Dans ce dernier cas, vérifier si c'est la fin de la mesure.
    ''' </summary>
    ''' <param name="temps">Index commence à 0.</param>
    Public Function Det_NbDivTemps2(temps As Integer) As Integer
        Select Case Dénominateur
            Case 4 : Return 2
            Case 8
                Select Case Numérateur
                    ' In 7/8 only the beat with index 3 gets 4 divisions; every other beat, and
                    ' every other x/8 meter, gets 3.
                    Case 7
                        If temps = 3 Then Return 4
                        Return 3
                    Case Else

                        Return 3
                End Select
        End Select
        Return -1
    End Function

    ''' <summary>
    ''' Indique l'index déplacé en tenant compte de la taille de Grid3.
    ''' </summary>
    Public Function Det_IndexGrid3_De_ColGrid2(ByVal ColGrid2 As Integer) As Integer
        ' ColGrid2 is 1-based. Column 1 always maps to 1; with 8 divisions per measure, column 3
        ' maps to 8 × 2 + 1 = 17.
        Return CInt(CDbl(Det_NbDivisionMesure()) * (ColGrid2 - 1) + 1)
    End Function

    ''' <summary>
    ''' Indique la présence du Marqueur dans la mesure.
    ''' </summary>
    ''' <param name="m">L'index de la mesure.</param>
    ''' <returns>True: le marqueur existe dans la mesure.</returns>
    ''' <remarks>Ce processus n'a de sens que si l'on se trouve en écoute ou en calcul de l'Arpégiateur.</remarks>
    Public Function Det_MarqueurDsMesure(ByVal m As Integer) As Boolean
        Dim Res As Boolean
        Dim Ligne As Integer
        Dim Col As Integer
        Dim Trouvé As Boolean

        Trouvé = False
        Res = False
        ' Stops at the first non-blank marker; an all-blank measure returns False.
        For Ligne = 0 To UBound(TableEventH, 2)
            For Col = 0 To UBound(TableEventH, 3)
                If Trim(TableEventH(m, Ligne, Col).Marqueur) <> "" Then
                    Res = True
                    Trouvé = True
                    Exit For
                End If
            Next
            If Trouvé Then Exit For
        Next
        Return Res
    End Function

    Public Function Det_NomMode(ByVal Tonalité As String, ByVal Degré As String) As String
        Dim Nom_Mode As String
        Dim Tonali As String()

        Tonali = Split(Tonalité, " ")

        Det_NomMode = ""
        Nom_Mode = ""
        ' Tonalité must hold at least two space-separated words, otherwise Tonali(1) throws
        ' IndexOutOfRangeException. An unknown scale name, or a degree other than "I" to "VII",
        ' returns an empty string.
        Select Case Tonali(1)
            Case "Maj"
                Select Case Degré
                    ' Any Langue other than "fr" gives the English name.
                    Case "I" : If Langue = "fr" Then Nom_Mode = "Ionien" Else Nom_Mode = "Ionian"
                    Case "II" : If Langue = "fr" Then Nom_Mode = "Dorien" Else Nom_Mode = "Dorian"
                    Case "III" : If Langue = "fr" Then Nom_Mode = "Prygien" Else Nom_Mode = "Prygian"
                    Case "IV" : If Langue = "fr" Then Nom_Mode = "Lydien" Else Nom_Mode = "Lydian"
                    Case "V" : If Langue = "fr" Then Nom_Mode = "MixoLydien" Else Nom_Mode = "MixoLydian"
                    Case "VI" : If Langue = "fr" Then Nom_Mode = "Aeolien" Else Nom_Mode = "Aeolian"
                    Case "VII" : If Langue = "fr" Then Nom_Mode = "Locrien" Else Nom_Mode = "Locrian"
                End Select
            Case "MinH"
                Select Case Degré
                    Case "I" : If Langue = "fr" Then Nom_Mode = "MinH" Else Nom_Mode = "MinH"
                    Case "II" : If Langue = "fr" Then Nom_Mode = "Locrien B6" Else Nom_Mode = "Locrian B6"
                    Case "III" : If Langue = "fr" Then Nom_Mode = "Ionien 5#" Else Nom_Mode = "Ionian 5#"
                    Case "IV" : If Langue = "fr" Then Nom_Mode = "Dorien 4#" Else Nom_Mode = "Dorian 4#"
                    Case "V" : If Langue = "fr" Then Nom_Mode = "SuperPhrygien" Else Nom_Mode = "SuperPhrygian"
                    Case "VI" : If Langue = "fr" Then Nom_Mode = "Lydien 9#" Else Nom_Mode = "Lydian 9#"
                    Case "VII" : If Langue = "fr" Then Nom_Mode = "Altéré" Else Nom_Mode = "Altered"
                End Select
            Case "MinM"
                Select Case Degré
                    Case "I" : If Langue = "fr" Then Nom_Mode = "MinM" Else Nom_Mode = "MinM"
                    Case "II" : If Langue = "fr" Then Nom_Mode = "Dorien 2b" Else Nom_Mode = "Dorian 2b"
                    Case "III" : If Langue = "fr" Then Nom_Mode = "Lydien augmenté" Else Nom_Mode = "Augmented Lydian"
                    Case "IV" : If Langue = "fr" Then Nom_Mode = "Lydien 7b" Else Nom_Mode = "Lydian 7b"
                    Case "V" : If Langue = "fr" Then Nom_Mode = "Mixolydien 6b" Else Nom_Mode = "Mixolydian 6b"
                    Case "VI" : If Langue = "fr" Then Nom_Mode = "Aéolien b5" Else Nom_Mode = "Aéolian b5"
                    Case "VII" : If Langue = "fr" Then Nom_Mode = "SuperLocrien" Else Nom_Mode = "SuperLocrian"
                End Select
            Case "MajH"
                Select Case Degré
                    Case "I" : If Langue = "fr" Then Nom_Mode = "MajH" Else Nom_Mode = "MajH"
                    Case "II" : If Langue = "fr" Then Nom_Mode = "Dorien b5" Else Nom_Mode = "Dorian b5"
                    Case "III" : If Langue = "fr" Then Nom_Mode = "Phrygien b4" Else Nom_Mode = "Phrygian b4"
                    Case "IV" : If Langue = "fr" Then Nom_Mode = "Lydien b3" Else Nom_Mode = "Lydian b3"
                    Case "V" : If Langue = "fr" Then Nom_Mode = "Mixolydien b2" Else Nom_Mode = "Mixolydian b2"
                    Case "VI" : If Langue = "fr" Then Nom_Mode = "Lydien Aug 2#" Else Nom_Mode = "Lydian Aug 2#"
                    Case "VII" : If Langue = "fr" Then Nom_Mode = "Locrien bb7" Else Nom_Mode = "Locrian bb7"
                End Select
        End Select

        Return Nom_Mode
    End Function


End Class
