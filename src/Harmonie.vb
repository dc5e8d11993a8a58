Imports System.Drawing

''' <summary>
''' Chord chosen for one degree of a tonality or cadence table, with its options. Element of
''' TableCoursAcc, TableCoursAccVoisins, S_TableCoursAcc, CAD_TableCoursAcc and
''' S_CAD_TableCoursAcc. Octave and OctaveChoisie go in pairs: "+1"/0, "0"/1, "-1"/2, "-2"/3.
''' </summary>
Public Class CoursAcc
    Public Accord As String = ""
    Public TyAcc As String = ""
    Public Octave As String = "0"
    Public OctaveChoisie As Integer = 1
    Public RenvChoisi As Integer = 0
    Public Marqué As Boolean = False
    Public Renversement(5) As Boolean
    Public EtendreNotes() As String = {"", "", "", "", "", ""}
    Public EtendreChecked(5) As Boolean
End Class

''' <summary>
''' A range of measures (DébutZ to TermeZ, "---" when unused) and its voicing options. Element of
''' TZone and type of Form1.THorsZone.
''' </summary>
Public Class Zone
    Public DébutZ As String = "---"
    Public TermeZ As String = "---"
    Public NoteRacine As Integer = 0
    Public Racine As String = ""
    Public OctaveRacine As Integer = 0
    Public OctavePlus1 As Boolean = False
    Public OctaveMoins1 As Boolean = False
    Public ComboVoixAInd As Integer = 0
    Public ComboVoixBInd As Integer = 0
    Public CombiVoixInd As Integer = 0
    Public VoixAsso_OctaveMoins1 As String = ""
    Public VoixAsso_OctavePlus1 As String = ""
End Class

''' <summary>
''' Harmony tables and the note, chord, key and scale helpers.
''' Conventions: chords are "Root Quality" in English ("C" is C major, "D m", "G 7", "B m7b5",
''' "C M7(9)"); keys and scales are "Root Mode" ("C Maj", "A MinH", "A MinM", "A MinN"); note
''' lists returned for playing are lower case names among c c# db d d# eb e f f# gb g g# ab a a#
''' bb b (the keys of Form1.DicoNotes). Latin names are Do Ré Mi Fa Sol La Si.
''' </summary>
Public Module Harmonie

    Public Enum Modes
        Majeur = 0
        MineurH = 1
        MineurM = 2
        Cadence_Majeure = 3
        Cadence_Mineure = 4
        Cadence_Mixte = 5
    End Enum

    ''' <summary>
    ''' One harmonic event of the chord grid, at TableEventH(measure, beat, division). Ligne = -1
    ''' marks an empty slot.
    ''' </summary>
    Public Structure EventH
        Public Accord As String
        Public Degré As Integer
        Public Détails As String
        Public Gamme As String
        Public Ligne As Integer
        Public Marqueur As String
        Public Mode As String
        Public NumAcc As Integer
        Public NumMagnéto As Integer
        Public Position As String
        Public Racine As String
        Public Répet As String
        Public Tonalité As String
    End Structure

#Region "Private note tables"

    Private ReadOnly NatPc() As Integer = {0, 2, 4, 5, 7, 9, 11}
    Private ReadOnly LettresAngl() As String = {"C", "D", "E", "F", "G", "A", "B"}
    Private ReadOnly LettresLat() As String = {"Do", "Ré", "Mi", "Fa", "Sol", "La", "Si"}
    Private ReadOnly NomsLatinsMin() As String = {"sol", "do", "ré", "re", "mi", "fa", "la", "si"}
    Private ReadOnly IndexLatinsMin() As Integer = {4, 0, 1, 1, 2, 3, 5, 6}
    Private ReadOnly NomsDieses() As String = {"c", "c#", "d", "d#", "e", "f", "f#", "g", "g#", "a", "a#", "b"}
    Private ReadOnly NomsBémols() As String = {"c", "db", "d", "eb", "e", "f", "gb", "g", "ab", "a", "bb", "b"}
    ' Standard spelling of a major key and of a minor key for each pitch class.
    Private ReadOnly TonsMajStandard() As String = {"C", "C#", "D", "Eb", "E", "F", "F#", "G", "Ab", "A", "Bb", "B"}
    Private ReadOnly TonsMinStandard() As String = {"C", "C#", "D", "D#", "E", "F", "F#", "G", "G#", "A", "A#", "B"}
    ' Keys along the circle of fifths, in the order Form1 uses (Det_TonalitéIndex).
    Private ReadOnly CycleMaj() As String = {"C#", "F#", "B", "E", "A", "D", "G", "C", "F", "Bb", "Eb", "Ab"}
    Private ReadOnly CycleMin() As String = {"A#", "D#", "G#", "C#", "F#", "B", "E", "A", "D", "G", "C", "F"}

    ' Parent scales; the modes are their rotations.
    Private ReadOnly GammeMaj() As Integer = {0, 2, 4, 5, 7, 9, 11}
    Private ReadOnly GammeMinH() As Integer = {0, 2, 3, 5, 7, 8, 11}
    Private ReadOnly GammeMinM() As Integer = {0, 2, 3, 5, 7, 9, 11}
    Private ReadOnly GammeMajH() As Integer = {0, 2, 4, 5, 7, 8, 11}

    Private ListNotesb As New List(Of String)

#End Region

#Region "Public state"

    ''' <summary>"#" or "b": how the current key is written.</summary>
    Public Clef As String = "#"
    Public Tonacours As String = ""
    ''' <summary>Language of chord and note names: "fr" gives Latin names, anything else English.</summary>
    Public Langue As String = "fr"
    ''' <summary>Language of the interface texts, "fr" or "en".</summary>
    Public LangueIHM As String = "fr"

    ''' <summary>(measure 0-60, beat 0-7, division 0-4).</summary>
    Public TableEventH(,,) As EventH = NouvelleTableEventH(60, 7, 4)
    ''' <summary>Voiced notes of each event, space separated with octaves; same indexes as TableEventH.</summary>
    Public TableNotesAccordsZ(,,) As String = NouvelleTableTexte(60, 7, 4)
    Public TableNotesAccords(,,) As String = NouvelleTableTexte(60, 7, 4)

    ''' <summary>(size 0-3 = 3, 4, 9th, 11th chords; row 0 Maj, 1 MinH, 2 MinM; degree 0-6).</summary>
    Public TableGlobalAcc(,,) As String = NouvelleTableTexte(3, 2, 6)
    ''' <summary>As TableGlobalAcc with a fourth row (3) for the natural minor.</summary>
    Public TableGlobalAccSubsti(,,) As String = NouvelleTableTexte(3, 3, 6)
    ''' <summary>Six rows: the key and its two neighbours in major (0-2), then in minor (3-5).</summary>
    Public TableGlobalAccVoisin(,,) As String = NouvelleTableTexte(3, 5, 6)
    Public CAD_TableGlobalAcc(,,) As String = NouvelleTableTexte(3, 2, 6)

    Public TableCoursAcc(,) As CoursAcc = NouvelleTableCours(2, 6)
    Public S_TableCoursAcc(,) As CoursAcc = NouvelleTableCours(2, 6)
    Public TableCoursAccVoisins(,) As CoursAcc = NouvelleTableCours(5, 6)
    Public CAD_TableCoursAcc() As CoursAcc = NouvelleListeCours(6)
    Public S_CAD_TableCoursAcc() As CoursAcc = NouvelleListeCours(6)

    Public TZone() As Zone = NouvellesZones(12)

    ''' <summary>Note names over three octaves, set by Maj_TabNotes_Minus / Maj_TabNotes_Majus.</summary>
    Public TabNotes() As String
    ''' <summary>Lower case sharp names over three octaves (36 entries).</summary>
    Public TabNotesD() As String
    ''' <summary>Lower case flat names over three octaves (36 entries), index for index with TabNotesD.</summary>
    Public TabNotesB() As String
    ''' <summary>Upper case sharp names from C upward over three octaves.</summary>
    Public ListNotesMajd() As String
    ''' <summary>Upper case sharp names from B downward over three octaves.</summary>
    Public ListNotesMajd_Inv() As String

    ''' <summary>Index = MIDI note number, "c-2" to "g8" (lower case, sharps, C3 = 60).</summary>
    Public ListNotesd As New List(Of String)
    ''' <summary>Index = MIDI note number, "C-2" to "G8" (upper case, sharps, C3 = 60).</summary>
    Public ValNoteCubase As New List(Of String)
    ''' <summary>The twelve notes from C, upper case, sharps.</summary>
    Public ListNd As New List(Of String)
    ''' <summary>The twelve notes from C, upper case, flats.</summary>
    Public ListNb As New List(Of String)
    ''' <summary>The twelve notes from C, Latin, sharps.</summary>
    Public ListNdLatine As New List(Of String)
    ''' <summary>Major keys along the circle of fifths from C# to Ab; index 0-6 are written with sharps.</summary>
    Public listMaj As New List(Of String)
    ''' <summary>Relative minor keys, index for index with listMaj.</summary>
    Public listMin As New List(Of String)

    ''' <summary>Background colour of a key, by its root (English or Latin, any spelling).</summary>
    Public DicoCouleur As New Dictionary(Of String, Color)
    ''' <summary>Text colour to use on DicoCouleur of the same key.</summary>
    Public DicoCouleurLettre As New Dictionary(Of String, Color)

#End Region

    Sub New()
        Maj_TabNotes_Minus("#")
        Maj_TabNotesD_B()
        Maj_ListNotesMajd()
        Maj_ListNotesd()
        Maj_ListNotesb()
        Maj_ListN()
        Maj_ListNLatine()
        Maj_ListMajMin()
        Maj_DicoCouleur()
    End Sub

#Region "Table construction"

    Private Function NouvelleTableEventH(a As Integer, b As Integer, c As Integer) As EventH(,,)
        Dim t(a, b, c) As EventH
        For i As Integer = 0 To a
            For j As Integer = 0 To b
                For k As Integer = 0 To c
                    t(i, j, k).Accord = ""
                    t(i, j, k).Détails = ""
                    t(i, j, k).Gamme = ""
                    t(i, j, k).Ligne = -1
                    t(i, j, k).Marqueur = ""
                    t(i, j, k).Mode = ""
                    t(i, j, k).Position = ""
                    t(i, j, k).Racine = ""
                    t(i, j, k).Répet = ""
                    t(i, j, k).Tonalité = ""
                Next
            Next
        Next
        Return t
    End Function

    Private Function NouvelleTableTexte(a As Integer, b As Integer, c As Integer) As String(,,)
        Dim t(a, b, c) As String
        For i As Integer = 0 To a
            For j As Integer = 0 To b
                For k As Integer = 0 To c
                    t(i, j, k) = ""
                Next
            Next
        Next
        Return t
    End Function

    Private Function NouvelleTableCours(a As Integer, b As Integer) As CoursAcc(,)
        Dim t(a, b) As CoursAcc
        For i As Integer = 0 To a
            For j As Integer = 0 To b
                t(i, j) = New CoursAcc
            Next
        Next
        Return t
    End Function

    Private Function NouvelleListeCours(a As Integer) As CoursAcc()
        Dim t(a) As CoursAcc
        For i As Integer = 0 To a
            t(i) = New CoursAcc
        Next
        Return t
    End Function

    Private Function NouvellesZones(a As Integer) As Zone()
        Dim t(a) As Zone
        For i As Integer = 0 To a
            t(i) = New Zone
        Next
        Return t
    End Function

#End Region

#Region "Private note helpers"

    ''' <summary>
    ''' Reads a note name at the start of s: Latin (Do, Ré/Re, Mi, Fa, Sol, La, Si) or English (A-G),
    ''' any case, followed by "#" or "b" accidentals. reste receives what follows.
    ''' </summary>
    Private Function LireNote(ByVal s As String, ByRef lettre As Integer, ByRef alter As Integer, ByRef reste As String) As Boolean
        lettre = -1
        alter = 0
        reste = ""
        If s Is Nothing Then Return False
        Dim t As String = s.Trim()
        If t = "" Then Return False
        Dim bas As String = t.ToLowerInvariant()
        Dim pos As Integer = 0
        For i As Integer = 0 To NomsLatinsMin.Length - 1
            If bas.StartsWith(NomsLatinsMin(i), StringComparison.Ordinal) Then
                lettre = IndexLatinsMin(i)
                pos = NomsLatinsMin(i).Length
                Exit For
            End If
        Next
        If lettre = -1 Then
            lettre = "cdefgab".IndexOf(bas(0))
            If lettre = -1 Then Return False
            pos = 1
        End If
        Do While pos < t.Length
            Dim ch As Char = t(pos)
            If ch = "#"c OrElse ch = "♯"c Then
                alter += 1
            ElseIf ch = "b"c OrElse ch = "♭"c Then
                alter -= 1
            Else
                Exit Do
            End If
            pos += 1
        Loop
        reste = t.Substring(pos)
        Return True
    End Function

    ''' <summary>
    ''' Root of a chord word: a note name followed by nothing, by a non-letter ("7", "/E") or
    ''' by a quality written against it ("m7", "M7", "sus4", "dim", "aug", "add9", "maj7").
    ''' Words such as "Mineur" or "Aeolian" are not roots.
    ''' </summary>
    Private Function LireRacine(ByVal s As String, ByRef lettre As Integer, ByRef alter As Integer, ByRef reste As String) As Boolean
        If Not LireNote(s, lettre, alter, reste) Then Return False
        If reste = "" OrElse Not Char.IsLetter(reste(0)) Then Return True
        For Each debut As String In {"sus", "dim", "aug", "add", "maj", "min"}
            If reste.StartsWith(debut, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        If (reste(0) = "m"c OrElse reste(0) = "M"c) AndAlso (reste.Length = 1 OrElse Not Char.IsLetter(reste(1))) Then Return True
        Return False
    End Function

    ''' <summary>A whole word that is a note name and nothing else.</summary>
    Private Function LireNoteSeule(ByVal s As String, ByRef lettre As Integer, ByRef alter As Integer) As Boolean
        Dim reste As String = ""
        Return LireNote(s, lettre, alter, reste) AndAlso reste = ""
    End Function

    Private Function EstLatin(ByVal s As String) As Boolean
        If s Is Nothing Then Return False
        Dim bas As String = s.Trim().ToLowerInvariant()
        For Each n As String In NomsLatinsMin
            If bas.StartsWith(n, StringComparison.Ordinal) Then Return True
        Next
        Return False
    End Function

    Private Function Pc(ByVal lettre As Integer, ByVal alter As Integer) As Integer
        Return ((NatPc(lettre) + alter) Mod 12 + 12) Mod 12
    End Function

    Private Function Altérations(ByVal alter As Integer) As String
        If alter > 0 Then Return New String("#"c, alter)
        If alter < 0 Then Return New String("b"c, -alter)
        Return ""
    End Function

    Private Function NomAngl(ByVal lettre As Integer, ByVal alter As Integer) As String
        Return LettresAngl(lettre) & Altérations(alter)
    End Function

    Private Function NomLat(ByVal lettre As Integer, ByVal alter As Integer) As String
        Return LettresLat(lettre) & Altérations(alter)
    End Function

    ''' <summary>
    ''' Keeps the spelling when it is one of the seventeen usual names (the keys of Form1.DicoNotes);
    ''' otherwise (e#, b#, cb, fb, double accidentals) the natural, or else the sharp when the
    ''' spelling was raised and the flat when it was lowered.
    ''' </summary>
    Private Sub Normaliser(ByRef lettre As Integer, ByRef alter As Integer)
        If alter = 0 Then Exit Sub
        If alter = 1 AndAlso (lettre = 0 OrElse lettre = 1 OrElse lettre = 3 OrElse lettre = 4 OrElse lettre = 5) Then Exit Sub
        If alter = -1 AndAlso (lettre = 1 OrElse lettre = 2 OrElse lettre = 4 OrElse lettre = 5 OrElse lettre = 6) Then Exit Sub
        Dim p As Integer = Pc(lettre, alter)
        Dim n As Integer = Array.IndexOf(NatPc, p)
        If n >= 0 Then
            lettre = n : alter = 0
        ElseIf alter > 0 Then
            lettre = Array.IndexOf(NatPc, p - 1) : alter = 1
        Else
            lettre = Array.IndexOf(NatPc, (p + 1) Mod 12) : alter = -1
        End If
    End Sub

    ''' <summary>The note 'pas' letters and 'demiTons' semitones above (lettre, alter), normalised.</summary>
    Private Sub Intervalle(ByVal lettre As Integer, ByVal alter As Integer, ByVal pas As Integer, ByVal demiTons As Integer,
                           ByRef lettreRes As Integer, ByRef alterRes As Integer)
        lettreRes = (lettre + pas) Mod 7
        Dim diff As Integer = Pc(lettre, alter) + demiTons - NatPc(lettreRes)
        alterRes = (((diff + 6) Mod 12) + 12) Mod 12 - 6
        Normaliser(lettreRes, alterRes)
    End Sub

    Private Function NomMinuscule(ByVal lettre As Integer, ByVal alter As Integer) As String
        Return NomAngl(lettre, alter).ToLowerInvariant()
    End Function

    Private Function PremierMot(ByVal s As String, ByRef reste As String) As String
        Dim t As String = If(s, "").Trim()
        Dim i As Integer = t.IndexOf(" "c)
        If i < 0 Then
            reste = ""
            Return t
        End If
        reste = t.Substring(i + 1).Trim()
        Return t.Substring(0, i)
    End Function

    ''' <summary>
    ''' Semitones of a scale or mode name (Maj, MinH, MinM, MinN, MajH, the church modes and the
    ''' modes of the minor scales, in French or English). Nothing for an unknown name.
    ''' </summary>
    Private Function IntervallesMode(ByVal nom As String) As Integer()
        Dim n As String = If(nom, "").Trim().ToLowerInvariant()
        Dim parent() As Integer = Nothing
        Dim rang As Integer = 0
        Select Case n
            Case "maj", "majeur", "major", "ionien", "ionian" : parent = GammeMaj : rang = 0
            Case "dorien", "dorian" : parent = GammeMaj : rang = 1
            Case "prygien", "prygian", "phrygien", "phrygian" : parent = GammeMaj : rang = 2
            Case "lydien", "lydian" : parent = GammeMaj : rang = 3
            Case "mixolydien", "mixolydian" : parent = GammeMaj : rang = 4
            Case "minn", "min", "mineur", "minor", "aeolien", "aeolian", "aéolien", "aéolian" : parent = GammeMaj : rang = 5
            Case "locrien", "locrian" : parent = GammeMaj : rang = 6
            Case "minh" : parent = GammeMinH : rang = 0
            Case "locrien b6", "locrian b6" : parent = GammeMinH : rang = 1
            Case "ionien 5#", "ionian 5#" : parent = GammeMinH : rang = 2
            Case "dorien 4#", "dorian 4#" : parent = GammeMinH : rang = 3
            Case "superphrygien", "superphrygian" : parent = GammeMinH : rang = 4
            Case "vi", "lydien 9#", "lydian 9#" : parent = GammeMinH : rang = 5
            Case "altéré", "altered" : parent = GammeMinH : rang = 6
            Case "minm" : parent = GammeMinM : rang = 0
            Case "dorien 2b", "dorian 2b" : parent = GammeMinM : rang = 1
            Case "lydien augmenté", "augmented lydian" : parent = GammeMinM : rang = 2
            Case "lydien 7b", "lydian 7b" : parent = GammeMinM : rang = 3
            Case "mixolydien 6b", "mixolydian 6b" : parent = GammeMinM : rang = 4
            Case "aéolien b5", "aéolian b5", "aeolien b5", "aeolian b5" : parent = GammeMinM : rang = 5
            Case "superlocrien", "superlocrian" : parent = GammeMinM : rang = 6
            Case "majh" : parent = GammeMajH : rang = 0
            Case "dorien b5", "dorian b5" : parent = GammeMajH : rang = 1
            Case "phrygien b4", "phrygian b4" : parent = GammeMajH : rang = 2
            Case "lydien b3", "lydian b3" : parent = GammeMajH : rang = 3
            Case "mixolydien b2", "mixolydian b2" : parent = GammeMajH : rang = 4
            Case "lydien aug 2#", "lydian aug 2#" : parent = GammeMajH : rang = 5
            Case "locrien bb7", "locrian bb7" : parent = GammeMajH : rang = 6
        End Select
        If parent Is Nothing Then Return Nothing
        Dim res(6) As Integer
        For k As Integer = 0 To 6
            res(k) = ((parent((rang + k) Mod 7) - parent(rang)) + 12) Mod 12
        Next
        Return res
    End Function

    ''' <summary>Semitones from the tonic of a mode up to the tonic of its relative major key.</summary>
    Private Function DécalageRelativeMajeure(ByVal nom As String) As Integer
        Dim n As String = If(nom, "").Trim().ToLowerInvariant()
        Dim inter() As Integer = IntervallesMode(n)
        If inter Is Nothing Then Return 0
        ' Modes of the major scale: go back to its first degree.
        Dim parents()() As Integer = {GammeMaj, GammeMajH, GammeMinH, GammeMinM}
        For p As Integer = 0 To parents.Length - 1
            For rang As Integer = 0 To 6
                Dim egal As Boolean = True
                For k As Integer = 0 To 6
                    If ((parents(p)((rang + k) Mod 7) - parents(p)(rang)) + 12) Mod 12 <> inter(k) Then egal = False : Exit For
                Next
                If egal Then
                    Dim versTonique As Integer = (12 - parents(p)(rang)) Mod 12
                    ' The minor scales have their relative major a minor third above.
                    If p >= 2 Then versTonique = (versTonique + 3) Mod 12
                    Return versTonique
                End If
            Next
        Next
        Return 0
    End Function

    ''' <summary>Semitones and letter steps of the tones of a chord quality, root excluded.</summary>
    Private Function TonsQualité(ByVal q As String, ByRef pas() As Integer, ByRef demiTons() As Integer) As Boolean
        Dim p() As Integer = Nothing
        Dim d() As Integer = Nothing
        Select Case q
            Case "", "Maj", "M", "maj", "Majeur", "Major"
                p = {2, 4} : d = {4, 7}
            Case "m", "min", "Min"
                p = {2, 4} : d = {3, 7}
            Case "mb5", "dim", "°", "m(b5)"
                p = {2, 4} : d = {3, 6}
            Case "5#", "aug", "+", "#5"
                p = {2, 4} : d = {4, 8}
            Case "b5"
                p = {2, 4} : d = {4, 6}
            Case "m5#"
                p = {2, 4} : d = {3, 8}
            Case "M7", "7M", "maj7"
                p = {2, 4, 6} : d = {4, 7, 11}
            Case "7"
                p = {2, 4, 6} : d = {4, 7, 10}
            Case "m7"
                p = {2, 4, 6} : d = {3, 7, 10}
            Case "m7b5", "m7(b5)"
                p = {2, 4, 6} : d = {3, 6, 10}
            Case "7dim", "7Dim", "dim7", "°7"
                p = {2, 4, 6} : d = {3, 6, 9}
            Case "mM7", "m7M"
                p = {2, 4, 6} : d = {3, 7, 11}
            Case "M75#", "7M5#"
                p = {2, 4, 6} : d = {4, 8, 11}
            Case "75#"
                p = {2, 4, 6} : d = {4, 8, 10}
            Case "7b5"
                p = {2, 4, 6} : d = {4, 6, 10}
            Case "M7b5", "7Mb5"
                p = {2, 4, 6} : d = {4, 6, 11}
            Case "6"
                p = {2, 4, 5} : d = {4, 7, 9}
            Case "m6"
                p = {2, 4, 5} : d = {3, 7, 9}
            Case "sus4"
                p = {3, 4} : d = {5, 7}
            Case "sus2"
                p = {1, 4} : d = {2, 7}
            Case "7sus4", "7Sus4"
                p = {3, 4, 6} : d = {5, 7, 10}
            Case "9"
                p = {2, 4, 1} : d = {4, 7, 2}
            Case "m9"
                p = {2, 4, 1} : d = {3, 7, 2}
            Case "b9"
                p = {2, 4, 1} : d = {4, 7, 1}
            Case "9#"
                p = {2, 4, 1} : d = {4, 7, 3}
            Case "M7(9)", "7M(9)"
                p = {2, 4, 6, 1} : d = {4, 7, 11, 2}
            Case "m7(9)"
                p = {2, 4, 6, 1} : d = {3, 7, 10, 2}
            Case "mM7(9)", "m7M(9)"
                p = {2, 4, 6, 1} : d = {3, 7, 11, 2}
            Case "7(9)"
                p = {2, 4, 6, 1} : d = {4, 7, 10, 2}
            Case "7(b9)"
                p = {2, 4, 6, 1} : d = {4, 7, 10, 1}
            Case "7(9#)"
                p = {2, 4, 6, 1} : d = {4, 7, 10, 3}
            Case "11"
                p = {2, 4, 3} : d = {4, 7, 5}
            Case "m11"
                p = {2, 4, 3} : d = {3, 7, 5}
            Case "11#"
                p = {2, 4, 3} : d = {4, 7, 6}
            Case "7(11)"
                p = {2, 4, 6, 3} : d = {4, 7, 10, 5}
            Case "m7(11)"
                p = {2, 4, 6, 3} : d = {3, 7, 10, 5}
            Case "M7(11)", "7M(11)"
                p = {2, 4, 6, 3} : d = {4, 7, 11, 5}
            Case "M7(11#)", "7M(11#)", "7M(#11)", "7M(11.0#)"
                p = {2, 4, 6, 3} : d = {4, 7, 11, 6}
            Case "7(11#)"
                p = {2, 4, 6, 3} : d = {4, 7, 10, 6}
        End Select
        If p Is Nothing Then Return False
        pas = p
        demiTons = d
        Return True
    End Function

    Private Function NomTriade(ByVal t3 As Integer, ByVal t5 As Integer) As String
        Select Case t3 * 100 + t5
            Case 407 : Return ""
            Case 307 : Return "m"
            Case 306 : Return "mb5"
            Case 408 : Return "5#"
            Case 406 : Return "b5"
            Case 308 : Return "m5#"
        End Select
        Return Nothing
    End Function

    Private Function NomSeptième(ByVal t3 As Integer, ByVal t5 As Integer, ByVal t7 As Integer) As String
        Select Case t3 * 10000 + t5 * 100 + t7
            Case 40711 : Return "M7"
            Case 40710 : Return "7"
            Case 30710 : Return "m7"
            Case 30610 : Return "m7b5"
            Case 30609 : Return "7dim"
            Case 30711 : Return "mM7"
            Case 40811 : Return "M75#"
            Case 40810 : Return "75#"
            Case 40610 : Return "7b5"
            Case 40611 : Return "M7b5"
        End Select
        Return Nothing
    End Function

    ''' <summary>Ninth chord of the degree, "___" when the scale gives none of the usual forms.</summary>
    Private Function NomNeuvième(ByVal t3 As Integer, ByVal t5 As Integer, ByVal t7 As Integer, ByVal t9 As Integer) As String
        Dim sept As String = NomSeptième(t3, t5, t7)
        Select Case sept
            Case "M7", "m7", "mM7"
                If t9 = 2 Then Return sept & "(9)"
            Case "7"
                Select Case t9
                    Case 2 : Return "7(9)"
                    Case 1 : Return "7(b9)"
                    Case 3 : Return "7(9#)"
                End Select
        End Select
        Return Nothing
    End Function

    ''' <summary>Eleventh chord of the degree, "___" when the scale gives none of the usual forms.</summary>
    Private Function NomOnzième(ByVal t3 As Integer, ByVal t5 As Integer, ByVal t7 As Integer, ByVal t11 As Integer) As String
        If t3 = 3 AndAlso t5 = 7 AndAlso t11 = 5 Then Return "m11"
        Select Case NomSeptième(t3, t5, t7)
            Case "7"
                If t11 = 5 Then Return "7(11)"
                If t11 = 6 Then Return "7(11#)"
            Case "M7"
                If t11 = 5 Then Return "11"
                If t11 = 6 Then Return "M7(11#)"
        End Select
        Return Nothing
    End Function

    Private Function Couleur(ByVal r As Integer, ByVal g As Integer, ByVal b As Integer) As Color
        Return Color.FromArgb(r, g, b)
    End Function

#End Region

#Region "Lists and tables"

    ''' <summary>TabNotes: 36 lower case names (three octaves from c), flats when a is "b", else sharps.</summary>
    Public Sub Maj_TabNotes_Minus(ByVal a As String)
        Dim src() As String = If(Trim(a) = "b", NomsBémols, NomsDieses)
        Dim t(35) As String
        For i As Integer = 0 To 35
            t(i) = src(i Mod 12)
        Next
        TabNotes = t
    End Sub

    ''' <summary>TabNotes: 36 capitalised names (three octaves from C), flats when a is "b", else sharps.</summary>
    Public Sub Maj_TabNotes_Majus(ByVal a As String)
        Dim src() As String = If(Trim(a) = "b", NomsBémols, NomsDieses)
        Dim t(35) As String
        For i As Integer = 0 To 35
            t(i) = UCaseBémol(src(i Mod 12))
        Next
        TabNotes = t
    End Sub

    ''' <summary>TabNotesD (sharps) and TabNotesB (flats): 36 lower case names each.</summary>
    Public Sub Maj_TabNotesD_B()
        Dim d(35) As String
        Dim b(35) As String
        For i As Integer = 0 To 35
            d(i) = NomsDieses(i Mod 12)
            b(i) = NomsBémols(i Mod 12)
        Next
        TabNotesD = d
        TabNotesB = b
    End Sub

    ''' <summary>ListNotesMajd: C to B upward, ListNotesMajd_Inv: B to C downward, upper case sharps, 36 entries each.</summary>
    Public Sub Maj_ListNotesMajd()
        Dim m(35) As String
        Dim inv(35) As String
        For i As Integer = 0 To 35
            m(i) = UCaseBémol(NomsDieses(i Mod 12))
            inv(i) = UCaseBémol(NomsDieses(11 - (i Mod 12)))
        Next
        ListNotesMajd = m
        ListNotesMajd_Inv = inv
    End Sub

    ''' <summary>ListNotesd ("c-2" … "g8") and ValNoteCubase ("C-2" … "G8"): index = MIDI note number.</summary>
    Public Sub Maj_ListNotesd()
        ListNotesd.Clear()
        ValNoteCubase.Clear()
        For i As Integer = 0 To 127
            Dim n As String = NomsDieses(i Mod 12) & CStr(i \ 12 - 2)
            ListNotesd.Add(n)
            ValNoteCubase.Add(n.ToUpperInvariant())
        Next
    End Sub

    ''' <summary>Flat counterpart of ListNotesd ("c-2", "db-2" … "g8"), kept privately.</summary>
    Public Sub Maj_ListNotesb()
        ListNotesb.Clear()
        For i As Integer = 0 To 127
            ListNotesb.Add(NomsBémols(i Mod 12) & CStr(i \ 12 - 2))
        Next
    End Sub

    ''' <summary>ListNd (C, C#, D …) and ListNb (C, Db, D …).</summary>
    Public Sub Maj_ListN()
        ListNd.Clear()
        ListNb.Clear()
        For i As Integer = 0 To 11
            ListNd.Add(UCaseBémol(NomsDieses(i)))
            ListNb.Add(UCaseBémol(NomsBémols(i)))
        Next
    End Sub

    ''' <summary>ListNdLatine (Do, Do#, Ré …).</summary>
    Public Sub Maj_ListNLatine()
        ListNdLatine.Clear()
        For i As Integer = 0 To 11
            ListNdLatine.Add(TradNoteLat(NomsDieses(i)))
        Next
    End Sub

    ''' <summary>listMaj (C# … Ab) and listMin (A# … F) along the circle of fifths.</summary>
    Public Sub Maj_ListMajMin()
        listMaj.Clear()
        listMin.Clear()
        listMaj.AddRange(CycleMaj)
        listMin.AddRange(CycleMin)
    End Sub

    ''' <summary>
    ''' DicoCouleur and DicoCouleurLettre: one colour per key along the circle of fifths, reachable
    ''' by every English and Latin spelling of the root.
    ''' </summary>
    Public Sub Maj_DicoCouleur()
        ' Index = pitch class of the key root.
        Dim fonds() As Color = {
            Couleur(255, 255, 160),
            Couleur(160, 190, 255),
            Couleur(255, 200, 150),
            Couleur(150, 240, 220),
            Couleur(255, 165, 210),
            Couleur(210, 250, 150),
            Couleur(190, 170, 255),
            Couleur(255, 225, 150),
            Couleur(150, 220, 255),
            Couleur(255, 165, 165),
            Couleur(170, 240, 170),
            Couleur(230, 170, 255)}
        DicoCouleur.Clear()
        DicoCouleurLettre.Clear()
        For lettre As Integer = 0 To 6
            For alter As Integer = -1 To 1
                Dim p As Integer = Pc(lettre, alter)
                Dim fond As Color = fonds(p)
                Dim clair As Double = 0.299 * fond.R + 0.587 * fond.G + 0.114 * fond.B
                Dim texte As Color = If(clair < 140, Color.White, Color.Black)
                For Each cle As String In {NomAngl(lettre, alter), NomLat(lettre, alter)}
                    DicoCouleur(cle) = fond
                    DicoCouleurLettre(cle) = texte
                Next
            Next
        Next
        DicoCouleur("Re") = DicoCouleur("Ré") : DicoCouleurLettre("Re") = DicoCouleurLettre("Ré")
        DicoCouleur("Re#") = DicoCouleur("Ré#") : DicoCouleurLettre("Re#") = DicoCouleurLettre("Ré#")
        DicoCouleur("Reb") = DicoCouleur("Réb") : DicoCouleurLettre("Reb") = DicoCouleurLettre("Réb")
    End Sub

    ''' <summary>Empties every cell of TableNotesAccordsZ.</summary>
    Public Sub RAZ_TableNotesAccordsZ()
        For i As Integer = 0 To UBound(TableNotesAccordsZ, 1)
            For j As Integer = 0 To UBound(TableNotesAccordsZ, 2)
                For k As Integer = 0 To UBound(TableNotesAccordsZ, 3)
                    TableNotesAccordsZ(i, j, k) = ""
                Next
            Next
        Next
    End Sub

#End Region

#Region "Keys and modes"

    ''' <summary>
    ''' Chords of the seven degrees of the key a (root, English or Latin) in mode b ("Maj", "MinH",
    ''' "MinM", "MinN", "MajH" or a mode name), joined by "-". c is the chord size: 3 triads, 4
    ''' seventh chords, 5 ninth chords ("C M7(9)", "G 7(b9)"), 6 eleventh chords ("D m11",
    ''' "G 7(11)", "F M7(11#)", "C 11"); a degree with no such chord gives "___". d = True first
    ''' respells the key root the standard way (Db major as C#, A# major as Bb, Bb minor as A# …).
    ''' An unknown key or mode gives seven empty entries ("___" for sizes 5 and 6).
    ''' </summary>
    Public Function Mode2(ByVal a As String, ByVal b As String, ByVal c As Integer, ByVal d As Boolean) As String
        Dim vide As String = If(c >= 5, "___", "")
        Dim videListe As String = String.Join("-", Enumerable.Repeat(vide, 7))
        Dim lettre, alter As Integer
        Dim reste As String = ""
        If Not LireNote(a, lettre, alter, reste) OrElse reste <> "" Then Return videListe
        Dim inter() As Integer = IntervallesMode(b)
        If inter Is Nothing Then Return videListe
        If d Then
            Dim std As String
            If DécalageRelativeMajeure(b) = 0 Then
                std = Dico_MajHorsClef(NomAngl(lettre, alter))
            Else
                std = Dico_MinHorsClef(NomAngl(lettre, alter))
            End If
            LireNote(std, lettre, alter, reste)
        End If

        Dim accords(6) As String
        For deg As Integer = 0 To 6
            Dim lr, ar As Integer
            Intervalle(lettre, alter, deg, inter(deg), lr, ar)
            Dim t3 As Integer = (inter((deg + 2) Mod 7) - inter(deg) + 12) Mod 12
            Dim t5 As Integer = (inter((deg + 4) Mod 7) - inter(deg) + 12) Mod 12
            Dim t7 As Integer = (inter((deg + 6) Mod 7) - inter(deg) + 12) Mod 12
            Dim t9 As Integer = (inter((deg + 1) Mod 7) - inter(deg) + 12) Mod 12
            Dim t11 As Integer = (inter((deg + 3) Mod 7) - inter(deg) + 12) Mod 12
            Dim q As String
            Select Case c
                Case 3 : q = NomTriade(t3, t5)
                Case 4 : q = NomSeptième(t3, t5, t7)
                Case 5 : q = NomNeuvième(t3, t5, t7, t9)
                Case 6 : q = NomOnzième(t3, t5, t7, t11)
                Case Else : q = Nothing
            End Select
            If q Is Nothing Then
                accords(deg) = vide
            ElseIf q = "" Then
                accords(deg) = NomAngl(lr, ar)
            Else
                accords(deg) = NomAngl(lr, ar) & " " & q
            End If
        Next
        Return String.Join("-", accords)
    End Function

    ''' <summary>Same as Mode2(a, b, n, False): the chords of key a in mode b for size n.</summary>
    Public Function Mode(ByVal a As String, ByVal b As String, ByVal n As Integer) As String
        Return Mode2(a, b, n, False)
    End Function

    ''' <summary>Same as Mode2: the chords of key a in mode b for size typ (3 to 6).</summary>
    Public Function Mode3(ByVal a As String, ByVal b As String, ByVal typ As Integer, ByVal d As Boolean) As String
        Return Mode2(a, b, typ, d)
    End Function

    ''' <summary>
    ''' "#" or "b" for the key whose root is a (English or Latin): flats for F and any flat root,
    ''' sharps otherwise (C included). "#" when a is not a note.
    ''' </summary>
    Public Function Det_Clef(ByVal a As String) As String
        Dim lettre, alter As Integer
        If Not LireNoteSeule(a, lettre, alter) Then Return "#"
        If alter < 0 Then Return "b"
        If alter = 0 AndAlso lettre = 3 Then Return "b"
        Return "#"
    End Function

    ''' <summary>Det_Clef for an English root.</summary>
    Public Function Det_ClefAngl(ByVal a As String) As String
        Return Det_Clef(a)
    End Function

    ''' <summary>Det_Clef for a Latin root ("Sib" gives "b", "Ré" gives "#").</summary>
    Public Function Det_ClefLat(ByVal a As String) As String
        Return Det_Clef(TradAcc_LatAngl(a))
    End Function

    ''' <summary>
    ''' Relative major of a key "Root Mode": "A MinH" gives "C Maj", "E Dorian" gives "D Maj",
    ''' "C Maj" stays "C Maj". The root is given its standard major spelling (C# F# B E A D G C F
    ''' Bb Eb Ab), so it is always a key of DicoCouleur. A one-word key counts as major; text whose
    ''' first word is not a note comes back trimmed.
    ''' </summary>
    Public Function Det_RelativeMajeure2(ByVal a As String) As String
        Dim reste As String = ""
        Dim racine As String = PremierMot(a, reste)
        Dim lettre, alter As Integer
        If Not LireNoteSeule(racine, lettre, alter) Then Return Trim(a)
        Dim nomMode As String = If(reste = "", "Maj", reste)
        Dim p As Integer = (Pc(lettre, alter) + DécalageRelativeMajeure(nomMode)) Mod 12
        Return TonsMajStandard(p) & " Maj"
    End Function

    ''' <summary>
    ''' Major key root respelled the standard way when it is out of listMaj: A# → Bb, D# → Eb,
    ''' G# → Ab, Db → C#, Gb → F#, Cb → B, E# → F, B# → C; a Latin root comes back in English.
    ''' Text that is not a note comes back unchanged.
    ''' </summary>
    Public Function Dico_MajHorsClef(ByVal a As String) As String
        Dim lettre, alter As Integer
        If Not LireNoteSeule(a, lettre, alter) Then Return a
        Return TonsMajStandard(Pc(lettre, alter))
    End Function

    ''' <summary>
    ''' Minor key root respelled the standard way when it is out of listMin: Bb → A#, Eb → D#,
    ''' Ab → G#, Db → C#, Gb → F#, Cb → B, E# → F, B# → C; a Latin root comes back in English.
    ''' Text that is not a note comes back unchanged.
    ''' </summary>
    Public Function Dico_MinHorsClef(ByVal a As String) As String
        Dim lettre, alter As Integer
        If Not LireNoteSeule(a, lettre, alter) Then Return a
        Return TonsMinStandard(Pc(lettre, alter))
    End Function

    ''' <summary>
    ''' Notes of a scale "Root Mode" ("C Maj", "A MinH", "D Dorian" …), lower case, separated by
    ''' spaces: "C Maj" gives "c d e f g a b". A one-word scale counts as major; "" when the root or
    ''' the mode is unknown.
    ''' </summary>
    Public Function Det_NotesGammes(ByVal a As String) As String
        Dim reste As String = ""
        Dim racine As String = PremierMot(a, reste)
        Dim lettre, alter As Integer
        If Not LireNoteSeule(racine, lettre, alter) Then Return ""
        Dim inter() As Integer = IntervallesMode(If(reste = "", "Maj", reste))
        If inter Is Nothing Then Return ""
        Dim notes(6) As String
        For k As Integer = 0 To 6
            Dim lr, ar As Integer
            Intervalle(lettre, alter, k, inter(k), lr, ar)
            notes(k) = NomMinuscule(lr, ar)
        Next
        Return String.Join(" ", notes)
    End Function

    ''' <summary>Roman numeral of a degree counted from 0: 0 gives "I", 6 gives "VII"; "" out of range.</summary>
    Public Function Det_DegréRomain2(ByVal a As Integer) As String
        Select Case a
            Case 0 : Return "I"
            Case 1 : Return "II"
            Case 2 : Return "III"
            Case 3 : Return "IV"
            Case 4 : Return "V"
            Case 5 : Return "VI"
            Case 6 : Return "VII"
        End Select
        Return ""
    End Function

#End Region

#Region "Chords"

    ''' <summary>
    ''' Root of a chord, English, as written: "F# m7" gives "F#", "Sib" gives "Bb". "" for an empty
    ''' chord; the first word itself when it is not a note.
    ''' </summary>
    Public Function Det_Tonique(ByVal a As String) As String
        Dim reste As String = ""
        Dim mot As String = PremierMot(a, reste)
        If mot = "" Then Return ""
        Dim lettre, alter As Integer
        Dim suite As String = ""
        If Not LireRacine(mot, lettre, alter, suite) Then Return mot
        Return NomAngl(lettre, alter)
    End Function

    ''' <summary>
    ''' Quality of a chord, what follows the root: "D m7" gives "m7", "G 7(b9)" gives "7(b9)", a
    ''' lone root ("C") gives "Maj". "" for an empty chord.
    ''' </summary>
    Public Function Det_Chiffrage(ByVal a As String) As String
        Dim reste As String = ""
        Dim mot As String = PremierMot(a, reste)
        If mot = "" Then Return ""
        Dim lettre, alter As Integer
        Dim suite As String = ""
        If LireRacine(mot, lettre, alter, suite) AndAlso suite <> "" Then
            reste = Trim(suite & " " & reste)
        End If
        If reste = "" Then Return "Maj"
        Return reste
    End Function

    ''' <summary>
    ''' Notes of a chord, root first then third, fifth, seventh and added note, lower case and
    ''' separated by "-": "C" gives "c-e-g", "A m" "a-c-e", "G 7" "g-b-d-f", "D m7" "d-f-a-c",
    ''' "Bb M7" "bb-d-f-a". Each name is one of the keys of Form1.DicoNotes. The root may be Latin.
    ''' "" for an empty chord, an unknown root or an unknown quality.
    ''' </summary>
    Public Function Det_NotesAccord(ByVal a As String) As String
        Dim mot As String = PremierMot(a, "")
        If mot = "" Then Return ""
        Dim lettre, alter As Integer
        Dim suite As String = ""
        If Not LireRacine(mot, lettre, alter, suite) Then Return ""
        Dim pas() As Integer = Nothing
        Dim demiTons() As Integer = Nothing
        If Not TonsQualité(Det_Chiffrage(a), pas, demiTons) Then Return ""
        Normaliser(lettre, alter)
        Dim notes As New List(Of String)
        notes.Add(NomMinuscule(lettre, alter))
        For k As Integer = 0 To pas.Length - 1
            Dim lr, ar As Integer
            Intervalle(lettre, alter, pas(k), demiTons(k), lr, ar)
            notes.Add(NomMinuscule(lr, ar))
        Next
        Return String.Join("-", notes)
    End Function

    ''' <summary>
    ''' Each note of the list a (separated by sep) spelled with sharps, lower case, octave number
    ''' kept: "db-f-ab" gives "c#-f-g#", "bb3" gives "a#3". Words that are not notes are kept;
    ''' empty words are dropped. sep "" means a space.
    ''' </summary>
    Public Function Trad_ListeNotesEnD(ByVal a As String, ByVal sep As String) As String
        If a Is Nothing Then Return ""
        Dim s As String = If(String.IsNullOrEmpty(sep), " ", sep)
        Dim res As New List(Of String)
        For Each mot As String In a.Split(New String() {s}, StringSplitOptions.None)
            Dim m As String = mot.Trim()
            If m = "" Then Continue For
            Dim lettre, alter As Integer
            Dim suite As String = ""
            If LireNote(m, lettre, alter, suite) AndAlso (suite = "" OrElse IsNumeric(suite)) Then
                res.Add(NomsDieses(Pc(lettre, alter)) & suite)
            Else
                res.Add(m)
            End If
        Next
        Return String.Join(s, res)
    End Function

    ''' <summary>
    ''' Places the chord notes a (separated by "-") upward from the root of zone t: the zone's
    ''' Racine ("e3", or a note with OctaveRacine) gives the starting note, and each chord note
    ''' takes the first position at or above it, in rising order. The result holds as many notes
    ''' as a, lower case sharps with their octave, separated by spaces ("e3 g3 c4"). Without a
    ''' usable zone the first chord note is the start, at octave 3. "" for an empty list.
    ''' </summary>
    Public Function Maj_NotesCommunes(ByVal a As String, ByVal t As Integer) As String
        Dim valeurs As New List(Of Integer)
        For Each mot As String In If(a, "").Split("-"c)
            Dim lettre, alter As Integer
            Dim suite As String = ""
            If LireNote(mot, lettre, alter, suite) Then
                Dim p As Integer = Pc(lettre, alter)
                If Not valeurs.Contains(p) Then valeurs.Add(p)
            End If
        Next
        If valeurs.Count = 0 Then Return ""

        Dim départ As Integer = -1
        If TZone IsNot Nothing AndAlso t >= 0 AndAlso t <= UBound(TZone) AndAlso TZone(t) IsNot Nothing Then
            Dim z As Zone = TZone(t)
            Dim racine As String = Trim(z.Racine)
            Dim lettre, alter As Integer
            Dim suite As String = ""
            If LireNote(racine, lettre, alter, suite) Then
                Dim octave As Integer = z.OctaveRacine
                If suite <> "" AndAlso IsNumeric(suite) Then octave = CInt(suite)
                départ = (octave + 2) * 12 + Pc(lettre, alter)
            End If
        End If
        If départ < 0 OrElse départ > 127 Then départ = 60 + valeurs(0)

        Dim res As New List(Of String)
        Dim n As Integer = départ
        Do While res.Count < valeurs.Count AndAlso n <= 127
            If valeurs.Contains(n Mod 12) Then res.Add(ListNotesd(n))
            n += 1
        Loop
        Return String.Join(" ", res)
    End Function

#End Region

#Region "Notes"

    ''' <summary>
    ''' The note at interval b above note a, lower case: b is "b2"/"b9", "2"/"9", "9#", "3m", "3",
    ''' "4"/"11", "4#"/"11#", "b5", "5", "5#", "6m"/"13b", "6"/"13", "7", "7M"/"M7", "1"/"8".
    ''' NoteInterval("c", "5") gives "g", ("bb", "4") gives "eb". "" for an unknown note or interval.
    ''' </summary>
    Public Function NoteInterval(ByVal a As String, ByVal b As String) As String
        Dim lettre, alter As Integer
        If Not LireNoteSeule(a, lettre, alter) Then Return ""
        Dim pas, demi As Integer
        Select Case Trim(b)
            Case "1", "8" : pas = 0 : demi = 0
            Case "b2", "b9" : pas = 1 : demi = 1
            Case "2", "9" : pas = 1 : demi = 2
            Case "9#" : pas = 1 : demi = 3
            Case "3m" : pas = 2 : demi = 3
            Case "3" : pas = 2 : demi = 4
            Case "4", "11" : pas = 3 : demi = 5
            Case "4#", "11#" : pas = 3 : demi = 6
            Case "b5" : pas = 4 : demi = 6
            Case "5" : pas = 4 : demi = 7
            Case "5#" : pas = 4 : demi = 8
            Case "6m", "13b" : pas = 5 : demi = 8
            Case "6", "13" : pas = 5 : demi = 9
            Case "7" : pas = 6 : demi = 10
            Case "7M", "M7" : pas = 6 : demi = 11
            Case Else : Return ""
        End Select
        Normaliser(lettre, alter)
        Dim lr, ar As Integer
        Intervalle(lettre, alter, pas, demi, lr, ar)
        Return NomMinuscule(lr, ar)
    End Function

    ''' <summary>First word with its first letter upper case and the rest lower case: "bb" gives "Bb", "c#" "C#".</summary>
    Public Function UCaseBémol(ByVal a As String) As String
        If String.IsNullOrEmpty(a) Then Return If(a, "")
        Dim t As String = a.Trim()
        If t = "" Then Return t
        Dim reste As String = ""
        Dim mot As String = PremierMot(t, reste)
        mot = mot.Substring(0, 1).ToUpperInvariant() & mot.Substring(1).ToLowerInvariant()
        Return If(reste = "", mot, mot & " " & reste)
    End Function

    ''' <summary>First word in lower case: "Bb" gives "bb", "C#" "c#".</summary>
    Public Function LCaseBémol(ByVal a As String) As String
        If String.IsNullOrEmpty(a) Then Return If(a, "")
        Dim t As String = a.Trim()
        Dim reste As String = ""
        Dim mot As String = PremierMot(t, reste)
        mot = mot.ToLowerInvariant()
        Return If(reste = "", mot, mot & " " & reste)
    End Function

    ''' <summary>Index of note a in TabNotes (same name first, else same pitch); -1 when a is not a note.</summary>
    Public Function TrouverNoteDansTabNotes(ByVal a As String) As Integer
        If TabNotes Is Nothing Then Return -1
        Dim cherche As String = Trim(a)
        For i As Integer = 0 To TabNotes.Length - 1
            If String.Equals(TabNotes(i), cherche, StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Dim lettre, alter As Integer
        If Not LireNoteSeule(cherche, lettre, alter) Then Return -1
        Dim p As Integer = Pc(lettre, alter)
        For i As Integer = 0 To TabNotes.Length - 1
            Dim l2, a2 As Integer
            If LireNoteSeule(TabNotes(i), l2, a2) AndAlso Pc(l2, a2) = p Then Return i
        Next
        Return -1
    End Function

    ''' <summary>Note without its octave number: "c#3" gives "c#", "a-1" gives "a".</summary>
    Public Function Det_NoteSansOctave(ByVal a As String) As String
        Dim t As String = Trim(a)
        Dim fin As Integer = t.Length
        Do While fin > 0 AndAlso (Char.IsDigit(t(fin - 1)) OrElse t(fin - 1) = "-"c)
            fin -= 1
        Loop
        Return t.Substring(0, fin)
    End Function

    ''' <summary>True when a is a multiple of b (b not 0).</summary>
    Public Function IsMultiple(ByVal a As Integer, ByVal b As Integer) As Boolean
        If b = 0 Then Return False
        Return a Mod b = 0
    End Function

    ''' <summary>
    ''' English note a as Latin, capitalised: "c" gives "Do", "f#" "Fa#", "bb" "Sib". A Latin note
    ''' is returned capitalised; other text unchanged.
    ''' </summary>
    Public Function TradNoteLat(ByVal a As String) As String
        Dim lettre, alter As Integer
        If Not LireNoteSeule(a, lettre, alter) Then Return a
        Return NomLat(lettre, alter)
    End Function

    ''' <summary>English note a (any case) as Latin: "C#" gives "Do#", "Bb" "Sib".</summary>
    Public Function TradNote_AnglLatMaj(ByVal a As String) As String
        Return TradNoteLat(a)
    End Function

    ''' <summary>English note a written with a capital: "a" gives "A", "bb" "Bb". Other text trimmed.</summary>
    Public Function TradNote_AnglMinMaj(ByVal a As String) As String
        Dim lettre, alter As Integer
        If Not LireNoteSeule(a, lettre, alter) Then Return Trim(a)
        Return NomAngl(lettre, alter)
    End Function

    ''' <summary>Note a (English or Latin) in English with a capital: "g" gives "G", "Sib" "Bb". Other text trimmed.</summary>
    Public Function TradNoteEnMaj(ByVal a As String) As String
        Return TradNote_AnglMinMaj(a)
    End Function

    ''' <summary>
    ''' Note b (Latin or English) in English, lower case; a black key is written with a flat when
    ''' param is "b" and with a sharp when it is "#": ("b", "La#") gives "bb", ("#", "Sol") "g".
    ''' Other text comes back trimmed.
    ''' </summary>
    Public Function TradNoteAngl(ByVal param As String, ByVal b As String) As String
        Dim lettre, alter As Integer
        If Not LireNoteSeule(b, lettre, alter) Then Return Trim(b)
        Normaliser(lettre, alter)
        If alter <> 0 Then
            Select Case Trim(param)
                Case "b" : Return NomsBémols(Pc(lettre, alter))
                Case "#" : Return NomsDieses(Pc(lettre, alter))
            End Select
        End If
        Return NomMinuscule(lettre, alter)
    End Function

    ''' <summary>Sharp-written note (root of a word) to flats, keeping its case: "a#" gives "bb", "C#" "Db".</summary>
    Public Function Trad_DiesBemNote(ByVal a As String) As String
        Return Respeller(a, True, False)
    End Function

    ''' <summary>Flat-written note (root of a word) to sharps, keeping its case: "bb" gives "a#", "Eb" "D#".</summary>
    Public Function Trad_BemDiesNote(ByVal a As String) As String
        Return Respeller(a, False, False)
    End Function

    ''' <summary>Note to flats, capitalised: "A#" gives "Bb", "c#" "Db".</summary>
    Public Function Trad_DiesBem_Maj(ByVal a As String) As String
        Return Respeller(a, True, True)
    End Function

    ''' <summary>Note to sharps, capitalised: "Bb" gives "A#", "db" "C#".</summary>
    Public Function Trad_BemDies_Maj(ByVal a As String) As String
        Return Respeller(a, False, True)
    End Function

    Private Function Respeller(ByVal a As String, ByVal versBémol As Boolean, ByVal majuscule As Boolean) As String
        If a Is Nothing Then Return ""
        Dim reste As String = ""
        Dim mot As String = PremierMot(a, reste)
        Dim lettre, alter As Integer
        Dim suite As String = ""
        If mot = "" OrElse EstLatin(mot) OrElse Not LireRacine(mot, lettre, alter, suite) Then Return a
        Dim p As Integer = Pc(lettre, alter)
        Dim n As String = If(versBémol, NomsBémols(p), NomsDieses(p))
        If majuscule OrElse Char.IsUpper(mot(0)) Then n = UCaseBémol(n)
        n &= suite
        Return If(reste = "", n, n & " " & reste)
    End Function

    ''' <summary>
    ''' Chord, key or scale with its root (and a bass after "/") in Latin: "C" gives "Do", "F# m"
    ''' "Fa# m", "A MinH" "La MinH", "Bb M7" "Sib M7", "C/E" "Do/Mi". Empty gives ""; text whose
    ''' first word is not a chord root comes back trimmed.
    ''' </summary>
    Public Function TradAcc_AnglLat(ByVal a As String) As String
        Return TraduireAccord(a, True)
    End Function

    ''' <summary>
    ''' Chord, key or scale with its first word translated by TraduireMotAccord: "" for empty text,
    ''' the trimmed text when the first word does not start with a root.
    ''' </summary>
    Private Function TraduireAccord(ByVal a As String, ByVal versLatin As Boolean) As String
        Dim reste As String = ""
        Dim mot As String = PremierMot(a, reste)
        If mot = "" Then Return ""
        Dim traduit As String = TraduireMotAccord(mot, versLatin)
        If traduit Is Nothing Then Return Trim(a)
        Return If(reste = "", traduit, traduit & " " & reste)
    End Function

    ''' <summary>
    ''' First word of a chord with its root (and a bass after "/") in Latin (versLatin) or in
    ''' English. Going to English, only Latin names are changed. Nothing when the word does not
    ''' start with a root.
    ''' </summary>
    Private Function TraduireMotAccord(ByVal mot As String, ByVal versLatin As Boolean) As String
        Dim parts() As String = mot.Split("/"c)
        For j As Integer = 0 To parts.Length - 1
            Dim lettre, alter As Integer
            Dim suite As String = ""
            Dim ok As Boolean
            If j = 0 Then
                ok = LireRacine(parts(j), lettre, alter, suite)
                If Not ok Then Return Nothing
            Else
                ok = LireNoteSeule(parts(j), lettre, alter)
            End If
            If ok AndAlso (versLatin OrElse EstLatin(parts(j))) Then
                parts(j) = If(versLatin, NomLat(lettre, alter), NomAngl(lettre, alter)) & suite
            End If
        Next
        Return String.Join("/", parts)
    End Function

    ''' <summary>
    ''' Chord, key or scale with a Latin root (and bass after "/") put in English: "Do" gives "C",
    ''' "Fa# m" "F# m", "Ré Maj" "D Maj". English or other text comes back trimmed.
    ''' </summary>
    Public Function TradAcc_LatAngl(ByVal a As String) As String
        Return TraduireAccord(a, False)
    End Function

    ''' <summary>
    ''' Like TradAcc_LatAngl, but every Latin note of the text is put in English, including one
    ''' after "/" ("Do/Mi" gives "C/E", "Sol 7" "G 7").
    ''' </summary>
    Public Function TradAcc_LatAngl2(ByVal a As String) As String
        Dim t As String = Trim(a)
        If t = "" Then Return ""
        Dim mots() As String = t.Split(" "c)
        For i As Integer = 0 To mots.Length - 1
            Dim parts() As String = mots(i).Split("/"c)
            For j As Integer = 0 To parts.Length - 1
                Dim lettre, alter As Integer
                If EstLatin(parts(j)) AndAlso LireNoteSeule(parts(j), lettre, alter) Then parts(j) = NomAngl(lettre, alter)
            Next
            mots(i) = String.Join("/", parts)
        Next
        Return String.Join(" ", mots)
    End Function

    ''' <summary>
    ''' Text for display in the chord language: TradAcc_AnglLat(a) when Langue is "fr", a
    ''' unchanged otherwise.
    ''' </summary>
    Public Function TradEventHLat(ByVal a As String) As String
        If Langue = "fr" Then Return TradAcc_AnglLat(a)
        Return a
    End Function

#End Region

End Module
