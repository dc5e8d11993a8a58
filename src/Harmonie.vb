Imports System.Drawing

''' <summary>
''' Element of TableCoursAcc, CAD_TableCoursAcc, S_TableCoursAcc, S_CAD_TableCoursAcc and
''' TableCoursAccVoisins: the chord chosen for one degree of the tonality table and its options.
''' </summary>
Public Class CoursAcc
    Public Accord As String = ""
    Public TyAcc As String = ""
    Public Octave As String = "0"
    Public OctaveChoisie As Integer = 1
    Public RenvChoisi As Integer = 0
    Public Marqué As Boolean = False
    Public Renversement(5) As Boolean
    Public EtendreNotes(5) As String
    Public EtendreChecked(5) As Boolean
End Class

''' <summary>
''' Element of TZone and THorsZone: a range of measures and its voicing options.
''' </summary>
Public Class Zone
    Public DébutZ As String = "---"
    Public TermeZ As String = "---"
    Public NoteRacine As String = ""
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

Public Module Harmonie

    Public Enum Modes
        Majeur = 0
        MineurH = 1
        MineurM = 2
        Cadence_Majeure = 3
        Cadence_Mineure = 4
        Cadence_Mixte = 5
    End Enum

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

    Public Clef As String = "C"
    Public Tonacours As String = "C"
    Public Langue As String = "fr"
    Public LangueIHM As String = "fr"

    Public TableEventH(100, 16, 16) As EventH
    Public TableGlobalAcc(3, 2, 6) As String
    Public TableGlobalAccSubsti(3, 2, 6) As String
    Public TableGlobalAccVoisin(3, 5, 6) As String
    Public CAD_TableGlobalAcc(3, 2, 6) As String
    Public TableCoursAcc(2, 6) As CoursAcc
    Public TableCoursAccVoisins(5, 6) As CoursAcc
    Public S_TableCoursAcc(2, 6) As CoursAcc
    Public CAD_TableCoursAcc(6) As CoursAcc
    Public S_CAD_TableCoursAcc(6) As CoursAcc
    Public TableNotesAccordsZ(100, 5, 4) As String
    Public TableNotesAccords(100, 16, 16) As String
    Public TZone(12) As Zone

    Public TabNotes() As String = {"c", "c#", "d", "d#", "e", "f", "f#", "g", "g#", "a", "a#", "b"}
    Public TabNotesD() As String = {"c", "c#", "d", "d#", "e", "f", "f#", "g", "g#", "a", "a#", "b"}
    Public TabNotesB() As String = {"c", "db", "d", "eb", "e", "f", "gb", "g", "ab", "a", "bb", "b"}
    Public ListNotesMajd() As String
    Public ListNotesMajd_Inv() As String

    Public ListNotesd As New List(Of String)
    Public ListNd As New List(Of String)
    Public ListNb As New List(Of String)
    Public ListNdLatine As New List(Of String)
    Public ValNoteCubase As New List(Of String)
    Public listMaj As New List(Of String)
    Public listMin As New List(Of String)

    Public DicoCouleur As New Dictionary(Of String, Color)
    Public DicoCouleurLettre As New Dictionary(Of String, Color)

    Public Function Det_Clef(a As String) As String
        Return ""
    End Function
    Public Function Det_ClefAngl(a As String) As String
        Return ""
    End Function
    Public Function Det_ClefLat(a As String) As String
        Return ""
    End Function
    Public Function Det_NotesAccord(a As String) As String
        Return ""
    End Function
    Public Function Det_Chiffrage(a As String) As String
        Return ""
    End Function
    Public Function Det_Tonique(a As String) As String
        Return ""
    End Function
    Public Function Det_DegréRomain2(a As Integer) As String
        Return ""
    End Function
    Public Function Det_NotesGammes(a As String) As String
        Return ""
    End Function
    Public Function Det_NoteSansOctave(a As String) As String
        Return ""
    End Function
    Public Function Det_RelativeMajeure2(a As String) As String
        Return ""
    End Function
    Public Function Dico_MajHorsClef(a As String) As String
        Return ""
    End Function
    Public Function Dico_MinHorsClef(a As String) As String
        Return ""
    End Function
    Public Function Mode(a As String, b As String, n As Integer) As String
        Return ""
    End Function
    Public Function Mode2(a As String, b As String, c As Integer, d As Boolean) As String
        Return ""
    End Function
    Public Function Mode3(a As String, b As String, typ As Integer, d As Boolean) As String
        Return ""
    End Function
    Public Function NoteInterval(a As String, b As String) As String
        Return ""
    End Function
    Public Function UCaseBémol(a As String) As String
        Return a
    End Function
    Public Function LCaseBémol(a As String) As String
        Return a
    End Function
    Public Function Maj_NotesCommunes(a As String, t As Integer) As String
        Return ""
    End Function
    Public Function TrouverNoteDansTabNotes(a As String) As Integer
        Return -1
    End Function
    Public Function IsMultiple(a As Integer, b As Integer) As Boolean
        Return False
    End Function
    Public Function Trad_ListeNotesEnD(a As String, sep As String) As String
        Return ""
    End Function
    Public Function TradAcc_AnglLat(a As String) As String
        Return a
    End Function
    Public Function TradAcc_LatAngl(a As String) As String
        Return a
    End Function
    Public Function TradAcc_LatAngl2(a As String) As String
        Return a
    End Function
    Public Function TradEventHLat(a As String) As String
        Return a
    End Function
    Public Function TradNote_AnglLatMaj(a As String) As String
        Return a
    End Function
    Public Function TradNote_AnglMinMaj(a As String) As String
        Return a
    End Function
    Public Function TradNoteAngl(param As String, b As String) As String
        Return param
    End Function
    Public Function TradNoteEnMaj(a As String) As String
        Return a
    End Function
    Public Function TradNoteLat(a As String) As String
        Return a
    End Function
    Public Function Trad_BemDies_Maj(a As String) As String
        Return a
    End Function
    Public Function Trad_BemDiesNote(a As String) As String
        Return a
    End Function
    Public Function Trad_DiesBem_Maj(a As String) As String
        Return a
    End Function
    Public Function Trad_DiesBemNote(a As String) As String
        Return a
    End Function

    Public Sub Maj_ListNotesMajd()
    End Sub
    Public Sub Maj_TabNotes_Minus(a As String)
    End Sub
    Public Sub Maj_TabNotes_Majus(a As String)
    End Sub
    Public Sub Maj_TabNotesD_B()
    End Sub
    Public Sub Maj_ListNotesd()
    End Sub
    Public Sub Maj_ListNotesb()
    End Sub
    Public Sub Maj_ListN()
    End Sub
    Public Sub Maj_ListNLatine()
    End Sub
    Public Sub Maj_ListMajMin()
    End Sub
    Public Sub Maj_DicoCouleur()
    End Sub
    Public Sub RAZ_TableNotesAccordsZ()
    End Sub

End Module
