' Works out chord notes from a chord name and key signature, reads the chosen keys from two combo
' boxes, and maps a major key to its relative minor tonic. NoteInterval3 refreshes the shared
' TabNotes table through Maj_TabNotes_Minus, then counts a fixed number of semitones up from the
' tonic's position. Det_NotesAccord3 splits the chord with Det_Tonique and Det_Chiffrage and joins
' the tonic and the NoteInterval3 results with hyphens. The two init routines fill 3x7 course
' grids from plane 0 of the global chord tables. The minor-key lookups pair entry i of a major
' list with entry i of a minor list, so the lists must stay in the same order.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    Public Function NoteInterval3(ByVal Tonique As String, ByVal Interval As String, ByVal clef As String) As String
        ' Maj_TabNotes_Minus runs with the trimmed clef on every call, before the tonic is
        ' located, so the lookup below reads TabNotes as it stands after that call.
        Maj_TabNotes_Minus(Trim(clef))
        Dim note = ""
        ' The tonic is lowercased before the search, so a capitalised name and its lowercase form
        ' give the same index.
        Dim idTonique As Integer = TrouverNoteDansTabNotes(LCase(Tonique))
        ' Each case adds a semitone count to the tonic index, from 1 to 11. Example: a tonic at
        ' index t with "5" reads TabNotes(t + 7), and with "3m" reads TabNotes(t + 3). The index
        ' is not wrapped, so TabNotes must hold entries up to idTonique + 11. Names that share a
        ' case share a pitch, such as "9#" and "3m". Matching is case-sensitive, and an interval
        ' not listed (for example "1") leaves note as "".
        Select Case Interval
            Case "b2", "b9"
                note = TabNotes(idTonique + 1)
            Case "2", "9"
                note = TabNotes(idTonique + 2)
            Case "9#", "3m"
                note = TabNotes(idTonique + 3)
            Case "3"
                note = TabNotes(idTonique + 4)
            Case "4", "11"
                note = TabNotes(idTonique + 5)
            Case "b5", "4#", "11#"
                note = TabNotes(idTonique + 6)
            Case "5"
                note = TabNotes(idTonique + 7)
            Case "5#", "6m", "13b"
                note = TabNotes(idTonique + 8)
            Case "6", "13"
                note = TabNotes(idTonique + 9)
            Case "7"
                note = TabNotes(idTonique + 10)
            Case "7M", "M7"
                note = TabNotes(idTonique + 11)
        End Select

        Return note
    End Function

    ''' <summary>
    ''' The result is the tonic followed by each chord tone, joined by "-". Example for "Maj" with
    ''' the tonic at index t: tonic, TabNotes(t + 4), TabNotes(t + 7). The tonic itself is returned
    ''' lowercased.
    ''' </summary>
    Public Function Det_NotesAccord3(ByVal Accord As String, ByVal Clef As String) As String
        Dim Tonique = LCase(Det_Tonique(Accord))
        Dim Chiffrage = Det_Chiffrage(Accord)
        Dim NotesAccord = ""

        ' The figure is matched case-sensitively, so "7M" (major seventh) and "m7" (minor seventh)
        ' go to different cases. A figure not listed returns "". Added ninths and elevenths ("9",
        ' "b9", "11#" and others) use offsets 1 to 6 from NoteInterval3, so they give the same
        ' note names as the 2nd, 4th and so on, with no octave shown.
        Select Case Trim(Chiffrage)
            Case "Maj"
                NotesAccord = Trim(Tonique & "-" & NoteInterval3(Tonique, "3", Clef) & "-" & NoteInterval3(Tonique, "5", Clef))
            Case "m"
                NotesAccord = Trim(Tonique & "-" & NoteInterval3(Tonique, "3m", Clef) & "-" & NoteInterval3(Tonique, "5", Clef))
            Case "mb5"
                NotesAccord = Trim(Tonique & "-" & NoteInterval3(Tonique, "3m", Clef) & "-" & NoteInterval3(Tonique, "b5", Clef))
            Case "7M", "M7"
                NotesAccord = Trim(Tonique & "-" & NoteInterval3(Tonique, "3", Clef) & "-" & NoteInterval3(Tonique, "5", Clef) & "-" & NoteInterval3(Tonique, "M7", Clef))
            Case "7"
                NotesAccord = Trim(Tonique & "-" & NoteInterval3(Tonique, "3", Clef) & "-" & NoteInterval3(Tonique, "5", Clef) & "-" & NoteInterval3(Tonique, "7", Clef))
            Case "m7"
                NotesAccord = Trim(Tonique & "-" & NoteInterval3(Tonique, "3m", Clef) & "-" & NoteInterval3(Tonique, "5", Clef) & "-" & NoteInterval3(Tonique, "7", Clef))
            Case "m7b5"
                NotesAccord = Trim(Tonique & "-" & NoteInterval3(Tonique, "3m", Clef) & "-" & NoteInterval3(Tonique, "b5", Clef) & "-" & NoteInterval3(Tonique, "7", Clef))
            Case "5#"
                NotesAccord = Trim(Tonique & "-" & NoteInterval3(Tonique, "3", Clef) & "-" & NoteInterval3(Tonique, "5#", Clef))
            Case "m7M", "mM7"
                NotesAccord = Trim(Tonique & "-" & NoteInterval3(Tonique, "3m", Clef) & "-" & NoteInterval3(Tonique, "5", Clef) & "-" & NoteInterval3(Tonique, "M7", Clef))

            Case "7M5#", "M75#"
                NotesAccord = Trim(Tonique & "-" & NoteInterval3(Tonique, "3", Clef) & "-" & NoteInterval3(Tonique, "5#", Clef) & "-" & NoteInterval3(Tonique, "M7", Clef))
            Case "7dim"
                ' The "6" interval (9 semitones) supplies the fourth note of the diminished
                ' seventh chord. Example: a tonic at t gives t, t + 3, t + 6 and t + 9.
                NotesAccord = Trim(Tonique & "-" & NoteInterval3(Tonique, "3m", Clef) & "-" & NoteInterval3(Tonique, "b5", Clef) & "-" & NoteInterval3(Tonique, "6", Clef))
            Case "7M(9)", "M7(9)"
                NotesAccord = Trim(Tonique & "-" & NoteInterval3(Tonique, "3", Clef) & "-" & NoteInterval3(Tonique, "5", Clef) & "-" & NoteInterval3(Tonique, "M7", Clef) & "-" & NoteInterval3(Tonique, "9", Clef))
            Case "m7(9)"
                NotesAccord = Trim(Tonique & "-" & NoteInterval3(Tonique, "3m", Clef) & "-" & NoteInterval3(Tonique, "5", Clef) & "-" & NoteInterval3(Tonique, "7", Clef) & "-" & NoteInterval3(Tonique, "9", Clef))
            Case "7(9)"
                NotesAccord = Trim(Tonique & "-" & NoteInterval3(Tonique, "3", Clef) & "-" & NoteInterval3(Tonique, "5", Clef) & "-" & NoteInterval3(Tonique, "7", Clef) & "-" & NoteInterval3(Tonique, "9", Clef))
            Case "7(b9)"
                NotesAccord = Trim(Tonique & "-" & NoteInterval3(Tonique, "3", Clef) & "-" & NoteInterval3(Tonique, "5", Clef) & "-" & NoteInterval3(Tonique, "7", Clef) & "-" & NoteInterval3(Tonique, "b9", Clef))
            Case "7(9#)"
                NotesAccord = Trim(Tonique & "-" & NoteInterval3(Tonique, "3", Clef) & "-" & NoteInterval3(Tonique, "5", Clef) & "-" & NoteInterval3(Tonique, "7", Clef) & "-" & NoteInterval3(Tonique, "9#", Clef))
            Case "b9"
                NotesAccord = Trim(Tonique & "-" & NoteInterval3(Tonique, "3", Clef) & "-" & NoteInterval3(Tonique, "5", Clef) & "-" & NoteInterval3(Tonique, "b9", Clef))
            Case "9#"
                NotesAccord = Trim(Tonique & "-" & NoteInterval3(Tonique, "3", Clef) & "-" & NoteInterval3(Tonique, "5", Clef) & "-" & NoteInterval3(Tonique, "9#", Clef))
            Case "m9"
                NotesAccord = Trim(Tonique & "-" & NoteInterval3(Tonique, "3m", Clef) & "-" & NoteInterval3(Tonique, "5", Clef) & "-" & NoteInterval3(Tonique, "9", Clef))
            Case "9"
                NotesAccord = Trim(Tonique & "-" & NoteInterval3(Tonique, "3", Clef) & "-" & NoteInterval3(Tonique, "5", Clef) & "-" & NoteInterval3(Tonique, "9", Clef))


            Case "7M(11#)", "M7(11#)"
                NotesAccord = Trim(Tonique & "-" & NoteInterval3(Tonique, "3", Clef) & "-" & NoteInterval3(Tonique, "5", Clef) & "-" & NoteInterval3(Tonique, "M7", Clef) & "-" & NoteInterval3(Tonique, "11#", Clef))
            Case "7(11)"
                NotesAccord = Trim(Tonique & "-" & NoteInterval3(Tonique, "3", Clef) & "-" & NoteInterval3(Tonique, "5", Clef) & "-" & NoteInterval3(Tonique, "7", Clef) & "-" & NoteInterval3(Tonique, "11", Clef))
            Case "11#"
                NotesAccord = Trim(Tonique & "-" & NoteInterval3(Tonique, "3", Clef) & "-" & NoteInterval3(Tonique, "5", Clef) & "-" & NoteInterval3(Tonique, "11#", Clef))
            Case "11"
                NotesAccord = Trim(Tonique & "-" & NoteInterval3(Tonique, "3", Clef) & "-" & NoteInterval3(Tonique, "5", Clef) & "-" & NoteInterval3(Tonique, "11", Clef))
            Case "7sus4"
                NotesAccord = Trim(Tonique & "-" & NoteInterval3(Tonique, "4", Clef) & "-" & NoteInterval3(Tonique, "5", Clef) & "-" & NoteInterval3(Tonique, "7", Clef))
            Case "sus4"
                NotesAccord = Trim(Tonique & "-" & NoteInterval3(Tonique, "4", Clef) & "-" & NoteInterval3(Tonique, "5", Clef))
            Case "m11"
                NotesAccord = Trim(Tonique & "-" & NoteInterval3(Tonique, "3m", Clef) & "-" & NoteInterval3(Tonique, "5", Clef) & "-" & NoteInterval3(Tonique, "11", Clef))


        End Select
        Return NotesAccord
    End Function

    ''' <summary>
    ''' Resets all 21 cells (rows 0 to 2, columns 0 to 6) of TableCoursAcc to three-note chords at
    ''' octave "0". Each chord comes from the same row and column of plane 0 of TableGlobalAcc.
    ''' </summary>
    Public Sub Maj_TableCoursAccInit()
        For iLigne As Integer = 0 To 2
            For iCol As Integer = 0 To 6
                TableCoursAcc(iLigne, iCol).TyAcc = "3 Notes"
                TableCoursAcc(iLigne, iCol).Accord = TableGlobalAcc(0, iLigne, iCol)
                TableCoursAcc(iLigne, iCol).Octave = "0"
            Next
        Next
    End Sub

    ''' <summary>
    ''' Does the same reset as Maj_TableCoursAccInit, but for TableCoursAccVoisins, and takes its
    ''' chords from plane 0 of TableGlobalAccVoisin.
    ''' </summary>
    Public Sub Maj_TableCoursVoisinsAccInit()
        For iLigne As Integer = 0 To 2
            For iCol As Integer = 0 To 6
                TableCoursAccVoisins(iLigne, iCol).TyAcc = "3 Notes"
                TableCoursAccVoisins(iLigne, iCol).Accord = TableGlobalAccVoisin(0, iLigne, iCol)
                TableCoursAccVoisins(iLigne, iCol).Octave = "0"
            Next
        Next
    End Sub


    ''' <summary>
    ''' Returns the first space-separated word of ComboBox1's text. Example: "Do Majeur" gives "Do".
    ''' Empty text gives "", because Split then returns a single empty element.
    ''' </summary>
    Public Function Det_TonaCours() As String
        Dim resul = Split(Trim(ComboBox1.Text), " ")
        Return Trim(resul(0))
    End Function

    ''' <summary>
    ''' Gives the same result as Det_TonaCours.
    ''' </summary>
    Public Function Det_TonaCours2() As String
        Dim resul = Split(Trim(ComboBox1.Text), " ")
        Return Trim(resul(0))
    End Function
    ''' <summary>
    ''' Returns the first word of ComboBox2's text. The result is the same as Det_TonaMinCours2.
    ''' </summary>
    Public Function Det_TonaCours3() As String
        Dim resul = Split(Trim(ComboBox2.Text), " ")
        Return Trim(resul(0))
    End Function

    Public Function Det_TonaMinCours2() As String

        Dim resul = Split(Trim(ComboBox2.Text), " ")
        Return Trim(resul(0))

    End Function
    ''' <summary>
    ''' Maps a full major key name to the tonic of its relative minor by position in parallel lists.
    ''' tonaMaj must match an entry exactly after trimming, including the "Majeur" or "Major" word.
    ''' If nothing matches, IndexOf returns -1 and Item(-1) throws ArgumentOutOfRangeException.
    ''' </summary>
    Public Function Det_TonaMinCours3(ByVal tonaMaj As String) As String

        Dim idx As Integer
        Dim chaine As String
        Dim res() As String


        Dim TabToniques = New ArrayList
        Dim TabTonalités = New ArrayList
        Dim TabTonalitésMineurs = New ArrayList
        Dim TabToniquesMineurs = New ArrayList
        TabToniques.Add("Do# Majeur")
        TabToniques.Add("Fa# Majeur")
        TabToniques.Add("Si Majeur")
        TabToniques.Add("Mi Majeur")
        TabToniques.Add("La Majeur")
        TabToniques.Add("Ré Majeur")
        TabToniques.Add("Sol Majeur")
        TabToniques.Add("Do Majeur")
        TabToniques.Add("Fa Majeur")
        TabToniques.Add("Sib Majeur")
        TabToniques.Add("Mib Majeur")
        TabToniques.Add("Lab Majeur")
        TabToniquesMineurs.Add("La# Mineur")
        TabToniquesMineurs.Add("Ré# Mineur")
        TabToniquesMineurs.Add("Sol# Mineur")
        TabToniquesMineurs.Add("Do# Mineur")
        TabToniquesMineurs.Add("Fa# Mineur")
        TabToniquesMineurs.Add("Si Mineur")
        TabToniquesMineurs.Add("Mi Mineur")
        TabToniquesMineurs.Add("La Mineur")
        TabToniquesMineurs.Add("Ré Mineur")
        TabToniquesMineurs.Add("Sol Mineur")
        TabToniquesMineurs.Add("Do Mineur")
        TabToniquesMineurs.Add("Fa Mineur")
        TabTonalités.Add("C# Major")
        TabTonalités.Add("F# Major")
        TabTonalités.Add("B Major")
        TabTonalités.Add("E Major")
        TabTonalités.Add("A Major")
        TabTonalités.Add("D Major")
        TabTonalités.Add("G Major")
        TabTonalités.Add("C Major")
        TabTonalités.Add("F Major")
        TabTonalités.Add("Bb Major")
        TabTonalités.Add("Eb Major")
        TabTonalités.Add("Ab Major")
        TabTonalitésMineurs.Add("A# Minor")
        TabTonalitésMineurs.Add("D# Minor")
        TabTonalitésMineurs.Add("G# Minor")
        TabTonalitésMineurs.Add("C# Minor")
        TabTonalitésMineurs.Add("F# Minor")
        TabTonalitésMineurs.Add("B Minor")
        TabTonalitésMineurs.Add("E Minor")
        TabTonalitésMineurs.Add("A Minor")
        TabTonalitésMineurs.Add("D Minor")
        TabTonalitésMineurs.Add("G Minor")
        TabTonalitésMineurs.Add("C Minor")
        TabTonalitésMineurs.Add("F Minor")

        ' Any value of LangueIHM other than "fr" takes the English branch.
        If LangueIHM = "fr" Then
            ' Example: "Do Majeur" is at index 7, which gives "La Mineur" and then "La". That name
            ' is then found in ListNdLatine, and the same index is read from ListNb or ListNd.
            ' This relies on those three lists being kept in matching order.
            idx = TabToniques.IndexOf(Trim(tonaMaj))
            chaine = TabToniquesMineurs.Item(idx)
            res = Split(chaine, " ")
            idx = ListNdLatine.IndexOf(res(0))
            ' The flat or sharp spelling of the returned note is chosen by the Clef field, not by
            ' the key passed in.
            If Clef = "b" Then
                Return ListNb.Item(idx)
            Else
                Return ListNd.Item(idx)
            End If

        Else
            ' Example: "C Major" is at index 7, which gives "A Minor" and then "A", returned with
            ' no further conversion.
            idx = TabTonalités.IndexOf(Trim(tonaMaj))
            chaine = TabTonalitésMineurs.Item(idx)
            res = Split(chaine, " ")
            Return res(0)
        End If

    End Function

    Public Function Det_TonaMinCours4(ByVal tonaMaj As String) As String

        Dim idx As Integer
        Dim chaine As String
        Dim res() As String


        Dim TabToniques = New ArrayList
        Dim TabTonalités = New ArrayList
        Dim TabTonalitésMineurs = New ArrayList
        Dim TabToniquesMineurs = New ArrayList
        TabToniques.Add("Do# Majeur")
        TabToniques.Add("Fa# Majeur")
        TabToniques.Add("Si Majeur")
        TabToniques.Add("Mi Majeur")
        TabToniques.Add("La Majeur")
        TabToniques.Add("Ré Majeur")
        TabToniques.Add("Sol Majeur")
        TabToniques.Add("Do Majeur")
        TabToniques.Add("Fa Majeur")
        TabToniques.Add("Sib Majeur")
        TabToniques.Add("Mib Majeur")
        TabToniques.Add("Lab Majeur")
        TabToniquesMineurs.Add("La# Mineur")
        TabToniquesMineurs.Add("Ré# Mineur")
        TabToniquesMineurs.Add("Sol# Mineur")
        TabToniquesMineurs.Add("Do# Mineur")
        TabToniquesMineurs.Add("Fa# Mineur")
        TabToniquesMineurs.Add("Si Mineur")
        TabToniquesMineurs.Add("Mi Mineur")
        TabToniquesMineurs.Add("La Mineur")
        TabToniquesMineurs.Add("Ré Mineur")
        TabToniquesMineurs.Add("Sol Mineur")
        TabToniquesMineurs.Add("Do Mineur")
        TabToniquesMineurs.Add("Fa Mineur")
        TabTonalités.Add("C# Major")
        TabTonalités.Add("F# Major")
        TabTonalités.Add("B Major")
        TabTonalités.Add("E Major")
        TabTonalités.Add("A Major")
        TabTonalités.Add("D Major")
        TabTonalités.Add("G Major")
        TabTonalités.Add("C Major")
        TabTonalités.Add("F Major")
        TabTonalités.Add("Bb Major")
        TabTonalités.Add("Eb Major")
        TabTonalités.Add("Ab Major")
        TabTonalitésMineurs.Add("A# Minor")
        TabTonalitésMineurs.Add("D# Minor")
        TabTonalitésMineurs.Add("G# Minor")
        TabTonalitésMineurs.Add("C# Minor")
        TabTonalitésMineurs.Add("F# Minor")
        TabTonalitésMineurs.Add("B Minor")
        TabTonalitésMineurs.Add("E Minor")
        TabTonalitésMineurs.Add("A Minor")
        TabTonalitésMineurs.Add("D Minor")
        TabTonalitésMineurs.Add("G Minor")
        TabTonalitésMineurs.Add("C Minor")
        TabTonalitésMineurs.Add("F Minor")
        ' The key is looked up in the English then the French names; the minor note returned is
        ' English. An unmatched tonaMaj throws the same way as in Det_TonaMinCours3.
        idx = TabTonalités.IndexOf(Trim(tonaMaj))
        ' The French fallback works because TabToniques lists the same keys in the same order as
        ' TabTonalités. Example: "Sib Majeur" is at index 9, which gives "G Minor" and so returns
        ' "G".
        If idx = -1 Then idx = TabToniques.IndexOf(Trim(tonaMaj))
        chaine = TabTonalitésMineurs.Item(idx)
        res = Split(chaine, " ")
        Return res(0)


    End Function

    ''' <summary>
    ''' Converts a row and column into a row-major flat index. Example: row 2, column 3 with 7
    ''' columns gives 2 * 7 + 3 = 17. No bounds are checked, so a column at or past NbCols falls
    ''' into the next row.
    ''' </summary>
    Public Function Det_IndexLigneColonne(ByVal Ligne As Integer, ByVal Colonne As Integer, ByVal NbCols As Integer) As Integer
        Det_IndexLigneColonne = ((Ligne) * NbCols) + Colonne
    End Function

    ''' <summary>
    ''' Scans the first seven entries of TabTonsDegrés and compares each trimmed Text with Degré,
    ''' which is not trimmed itself. The loop never exits early, so when several entries match, the
    ''' last one's index is returned. If none match, the result is -1.
    ''' </summary>
    Public Function Det_IndexDegréMouv(ByVal Degré As String) As Integer
        Det_IndexDegréMouv = -1
        For cpt = 0 To 6
            If Trim(TabTonsDegrés.Item(cpt).Text) = Degré Then
                Det_IndexDegréMouv = cpt
            End If
        Next

    End Function
End Class
