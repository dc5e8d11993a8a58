' Works out four substitute chords for one harmonic event in TableEventH, shows them in LabSubsti
' and stores matching event records in EventhSubsti. Maj_Substitutions drives the work.
' Verif_PresAcc first checks that the chord exists in TableGlobalAccSubsti, which is indexed by
' note count minus 3, then a mode column, then a degree from 0 to 6. Degree and mode helpers then
' pick table cells, and Retab_Mode and Retab_Note_Tona respell sharps or flats to suit the key.
' The relative-key functions map tonics between major and minor through fixed tables, translating
' note names first when Langue is "fr".
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar
Imports FlexCell
Imports Midi

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' LabSubsti and EventhSubsti are filled slot by slot in parallel: slot 0 is the relative
    ''' substitute, slots 1 and 2 are diatonic neighbours, and slot 3 comes from the major key built
    ''' on the chord's root. If the chord fails Verif_PresAcc, or slot 0 is refused for a non-major
    ''' mode, those EventhSubsti entries keep whatever they held before.
    ''' </summary>
    Private Sub Maj_Substitutions(ByVal m, ByVal t, ByVal ct)

        Dim Acc As String = Trim(TableEventH(m, t, ct).Accord)
        Dim DegRo As String = Det_DegréRomain2(TableEventH(m, t, ct).Degré)
        Dim Gamme As String = TableEventH(m, t, ct).Gamme
        Dim Mode As String = TableEventH(m, t, ct).Mode
        Dim Tona As String = TableEventH(m, t, ct).Tonalité
        Dim Position As String = TableEventH(m, t, ct).Position
        Dim DegNomb As Integer = TableEventH(m, t, ct).Degré
        Dim commentaire As String
        Dim mots() As String
        Dim NoteChoisie(3) As String
        Dim NbNotesA As Integer
        Dim NotesAccord() As String
        Dim IndDegSubsDia() As String

        ' Clears every slot first, so a chord that fails a check never shows the previous event's
        ' substitutes.
        For w = 0 To 3
            LabSubsti(w).Text = "---"
        Next
        Label73.Text = ""
        Label67.Text = Acc
        If Verif_PresAcc(Acc) Then
            commentaire = "- Position : " & Position & vbCr &
                           "- Tonalité : " & Tona & " Mode : " & Mode & vbCr &
                           "- Accord  : " & Acc & " Degré : " & DegRo & vbCr &
                           "- Gamme : " & Gamme

            ' NbNotesA picks the table's first index: 3 notes give 0 and 4 notes give 1, the only
            ' two rows that Verif_PresAcc searches.
            NotesAccord = Det_NotesAccord(Trim(Acc)).Split("-")
            NbNotesA = NotesAccord.Count

            ' Mode is expected as "<tonic> <mode>"; a one-word value makes mots(1) throw.
            mots = Mode.Split
            If mots(1) = "Maj" Then
                mots = Trim(Tona).Split
                ' The relative substitute stays in the chord's major key, which Det_RelativeMajeure
                ' returns as it is (translated to English).
                commentaire = Trim(Tona)
                EventhSubsti(0).Tonalité = Det_RelativeMajeure(commentaire)
                EventhSubsti(0).Mode = Trim(EventhSubsti(0).Tonalité)
                ' Takes mode column 3 at the chord's own degree, then respells its root to the
                ' key's sharps or flats. For a 3-note chord on degree 0, the cell is (0, 3, 0).
                LabSubsti.Item(0).Text = Retab_Note_Tona(EventhSubsti(0).Tonalité, TableGlobalAccSubsti(NbNotesA - 3, 3, DegNomb))
                EventhSubsti(0).Gamme = Trim(Gamme)
                EventhSubsti(0).Accord = Trim(LabSubsti.Item(0).Text)
                ' Renumbers the degree with TradDegré_MinNMaj, so degree 0 is stored as 5 and
                ' degree 2 as 0.
                EventhSubsti(0).Degré = TradDegré_MinNMaj(DegNomb)
            Else
                If LangueIHM = "fr" Then
                    Label73.Text = "L'accord à substituer doit appartenir à un mode Majeur."
                Else
                    Label73.Text = "The chord to be substituted must belong to a Major mode."
                End If
                LabSubsti.Item(0).Text = "N/A"
            End If

            ' Returns two degree indices as text, which are converted implicitly when they index
            ' the table. For example, degree 4 gives "2 6", the degrees a third below and a third
            ' above.
            IndDegSubsDia = Ind_SubstiDiat(TableEventH(m, t, ct).Degré).Split
            NotesAccord = Det_NotesAccord(Trim(Acc)).Split("-")
            ' Selects column 0, 1 or 2 from the event's mode; any mode other than MinH or MinM
            ' reads the major column.
            Dim Ind_MajMInMaj As Integer = Ind_Modes(Trim(TableEventH(m, t, ct).Mode))
            LabSubsti.Item(1).Text = TableGlobalAccSubsti(NbNotesA - 3, Ind_MajMInMaj, IndDegSubsDia(0))
            LabSubsti.Item(2).Text = TableGlobalAccSubsti(NbNotesA - 3, Ind_MajMInMaj, IndDegSubsDia(1))

            EventhSubsti(1).Tonalité = Trim(Tona)
            EventhSubsti(1).Mode = Trim(Mode)
            EventhSubsti(1).Degré = IndDegSubsDia(0)
            EventhSubsti(1).Gamme = Trim(Gamme)
            EventhSubsti(1).Accord = Trim(LabSubsti.Item(1).Text)

            EventhSubsti(2).Tonalité = Trim(Tona)
            EventhSubsti(2).Mode = Trim(Mode)
            EventhSubsti(2).Degré = IndDegSubsDia(1)
            EventhSubsti(2).Gamme = Trim(Gamme)
            EventhSubsti(2).Accord = Trim(LabSubsti.Item(2).Text)

            mots = Acc.Split
            ' Respells the chord root for a major key. For example, a chord "Db 7" gives root
            ' "Db", which becomes "C#" and then the key "C# Maj".
            commentaire = Retab_Mode(Trim(mots(0)), "Maj")
            EventhSubsti(3).Tonalité = Trim(Trim(commentaire) & " Maj")
            EventhSubsti(3).Mode = Trim(Trim(commentaire) & " Maj")
            ' Degree index 4 is the fifth degree in the zero-based numbering that is used
            ' throughout.
            EventhSubsti(3).Degré = 4
            EventhSubsti(3).Gamme = Trim(Gamme)
            ' The substitute's root is whatever NoteInterval returns for interval "5" from that
            ' root. A 7 is appended only when the original chord has four notes, so the substitute
            ' keeps the original's size.
            commentaire = NoteInterval(Trim(commentaire), "5")
            commentaire = UCaseBémol(commentaire)
            If NbNotesA = 4 Then
                commentaire = commentaire & " 7"
            End If
            LabSubsti.Item(3).Text = Trim(commentaire)
            EventhSubsti(3).Accord = Trim(commentaire)

        Else
            If LangueIHM = "fr" Then
                Label73.Text = "Seuls les accords de 3 notes et 4 notes avec 7e sont pris en compte pour une substitution."
            Else
                Label73.Text = "Only 3-notes and 4-notes chords with 7ths are considered for substitution."
            End If

            ' No substitute applies here, so every slot is marked as not applicable.
            For w = 0 To 3
                LabSubsti(w).Text = "N/A"
            Next
        End If
    End Sub

    ''' <summary>
    ''' Maps the second word of "&lt;tonic&gt; &lt;mode&gt;" to a table column. Any other word, such
    ''' as "MinN", falls back to 0, the same as "Maj"; a one-word input throws.
    ''' </summary>
    Public Function Ind_Modes(ByVal Mode As String) As Integer
        Dim mots() As String = Mode.Split
        Select Case mots(1)
            Case "Maj"
                Return 0
            Case "MinH"
                Return 1
            Case "MinM"
                Return 2
            Case Else
                Return 0
        End Select
    End Function
    ''' <summary>
    ''' Gives each tonic its conventional spelling for the mode: in major, "Db" becomes "C#" and
    ''' "A#" becomes "Bb"; in the three minor modes, flats such as "Eb" become sharps such as "D#".
    ''' Notes not listed, and any other mode text, come back unchanged.
    ''' </summary>
    Public Function Retab_Mode(ByVal NoteTonique As String, ByVal ChiffMode As String) As String
        Dim NoteRep As String = NoteTonique
        Select Case ChiffMode
            Case "Maj"
                Select Case NoteTonique
                    Case "Db"
                        NoteRep = "C#"
                    Case "Gb"
                        NoteRep = "F#"
                    Case "A#"
                        NoteRep = "Bb"
                    Case "D#"
                        NoteRep = "Eb"
                    Case "G#"
                        NoteRep = "Ab"
                End Select
            Case "MinH", "MinM", "MinN"
                Select Case NoteTonique
                    Case "Gb"
                        NoteRep = "F#"
                    Case "Ab"
                        NoteRep = "G#"
                    Case "Eb"
                        NoteRep = "D#"
                    Case "Bb"
                        NoteRep = "A#"
                End Select
        End Select
        Return NoteRep
    End Function
    ''' <summary>
    ''' Returns the degrees a third below and a third above, which are (d+5) mod 7 and (d+2) mod 7.
    ''' For example, 3 gives "1 5". Values outside 0 to 6 get the degree-0 answer.
    ''' </summary>
    Public Function Ind_SubstiDiat(ByVal degré As Integer) As String
        Dim DegreSubsti As String
        Select Case degré
            Case 0
                DegreSubsti = "5 2"
            Case 1
                DegreSubsti = "6 3"
            Case 2
                DegreSubsti = "0 4"
            Case 3
                DegreSubsti = "1 5"
            Case 4
                DegreSubsti = "2 6"
            Case 5
                DegreSubsti = "3 0"
            Case 6
                DegreSubsti = "4 1"
            Case Else
                DegreSubsti = "5 2"
        End Select
        Return DegreSubsti
    End Function
    ''' <summary>
    ''' Compares the trimmed chord with every 3-note and 4-note cell, degrees 0 to 6, in mode
    ''' columns 0 to 3 in turn. Later columns are skipped once a match is found, and only a table
    ''' covering those bounds can be searched.
    ''' </summary>
    Private Function Verif_PresAcc(ByVal Acc As String) As Boolean
        Dim PresAcc As Boolean = False
        For i = 0 To 1
            For j = 0 To 6
                If Trim(Acc) = Trim(TableGlobalAccSubsti(i, 0, j)) Then
                    PresAcc = True
                End If
            Next
        Next
        If PresAcc = False Then
            For i = 0 To 1
                For j = 0 To 6
                    If Trim(Acc) = Trim(TableGlobalAccSubsti(i, 1, j)) Then
                        PresAcc = True
                    End If
                Next
            Next
        End If
        If PresAcc = False Then
            For i = 0 To 1
                For j = 0 To 6
                    If Trim(Acc) = Trim(TableGlobalAccSubsti(i, 2, j)) Then
                        PresAcc = True
                    End If
                Next
            Next
        End If
        If PresAcc = False Then
            For i = 0 To 1
                For j = 0 To 6
                    If Trim(Acc) = Trim(TableGlobalAccSubsti(i, 3, j)) Then
                        PresAcc = True
                    End If
                Next
            Next
        End If
        Return PresAcc
    End Function
    ''' <summary>
    ''' The key's tonic decides the clef. The chord's first word is rewritten in sharps when
    ''' Det_Clef returns "#" and in flats otherwise, and the remaining words are joined back with
    ''' single spaces.
    ''' </summary>
    Public Function Retab_Note_Tona(ByVal Tona As String, ByVal Acc As String) As String
        Dim mots() As String = Tona.Split
        Dim CleTona As String = Det_Clef(Trim(mots(0)))
        mots = Acc.Split
        If CleTona = "#" Then
            mots(0) = Trad_BemDies_Maj(mots(0))
        Else
            mots(0) = Trad_DiesBem_Maj(mots(0))
        End If
        Return Join(mots)
    End Function
    ''' <summary>
    ''' Shifts a degree by five places modulo 7, so 0 becomes 5 and 6 becomes 4. Any value outside 0
    ''' to 6 returns 0.
    ''' </summary>
    Public Function TradDegré_MinNMaj(ByVal degMinN As Integer)
        Dim DegNotMaj As Integer = 0
        Select Case degMinN
            Case 0
                DegNotMaj = 5
            Case 1
                DegNotMaj = 6
            Case 2
                DegNotMaj = 0
            Case 3
                DegNotMaj = 1
            Case 4
                DegNotMaj = 2
            Case 5
                DegNotMaj = 3
            Case 6
                DegNotMaj = 4
        End Select
        Return DegNotMaj
    End Function
    ''' <summary>
    ''' Only "&lt;tonic&gt; Maj" input is mapped, for example "C Maj" to "A Min". Tonics not listed,
    ''' such as "Db", and non-major modes return the trimmed input unchanged.
    ''' </summary>
    Public Function Det_RelativeMineure(ByVal Mode As String) As String
        If Langue = "fr" Then
            Mode = TradAcc_LatAngl(Mode)
        End If
        Dim RelativeMode As String = Trim(Mode)
        Dim mots() As String = Split(Mode, " ")
        If Trim(mots(1)) = "Maj" Then
            Dim NoteTonique As String = mots(0)
            Select Case Trim(NoteTonique)
                Case "C#"
                    RelativeMode = "A# Min"
                Case "F#"
                    RelativeMode = "D# Min"
                Case "B"
                    RelativeMode = "G# Min"
                Case "E"
                    RelativeMode = "C# Min"
                Case "A"
                    RelativeMode = "F# Min"
                Case "D"
                    RelativeMode = "B Min"
                Case "G"
                    RelativeMode = "E Min"
                Case "C"
                    RelativeMode = "A Min"
                Case "F"
                    RelativeMode = "D Min"
                Case "Bb"
                    RelativeMode = "G Min"
                Case "Eb"
                    RelativeMode = "C Min"
                Case "Ab"
                    RelativeMode = "F Min"
            End Select
        End If

        Return RelativeMode
    End Function
    ''' <summary>
    ''' Only MinH and MinM are mapped, for example "A MinH" to "C Maj". A major key, MinN or an
    ''' unlisted tonic comes back trimmed, which is the case Maj_Substitutions relies on for slot 0.
    ''' </summary>
    Public Function Det_RelativeMajeure(ByVal Mode As String) As String
        If Langue = "fr" Then
            Mode = TradAcc_LatAngl(Mode)
        End If
        Dim RelativeMode As String = Trim(Mode)
        Dim mots() As String = Split(Mode, " ")
        If Trim(mots(1)) = "MinH" Or Trim(mots(1)) = "MinM" Then
            Dim NoteTonique As String = mots(0)
            Select Case Trim(NoteTonique)
                Case "A#"
                    RelativeMode = "C# Maj"
                Case "D#"
                    RelativeMode = "F# Maj"
                Case "G#"
                    RelativeMode = "B Maj"
                Case "C#"
                    RelativeMode = "E Maj"
                Case "F#"
                    RelativeMode = "A Maj"
                Case "B"
                    RelativeMode = "D Maj"
                Case "E"
                    RelativeMode = "G Maj"
                Case "A"
                    RelativeMode = "C Maj"
                Case "D"
                    RelativeMode = "F Maj"
                Case "G"
                    RelativeMode = "Bb Maj"
                Case "C"
                    RelativeMode = "Eb Maj"
                Case "F"
                    RelativeMode = "Ab Maj"
            End Select
        End If

        Return RelativeMode
    End Function
    ''' <summary>
    ''' Returns the note a minor third above the chord's root, accepting either enharmonic spelling.
    ''' For example, "E Min" gives "G" and "Bb" gives "C#". An unknown root yields "C", and the
    ''' result is converted to French note names when Langue is "fr".
    ''' </summary>
    Public Function Det_RelatMaj(ByVal acc As String) As String

        Dim gamme As String = "C"
        Dim TONA As String

        If Langue = "fr" Then
            acc = TradAcc_LatAngl(acc)
        End If

        Dim mots() As String = Split(acc, " ")
        Select Case Trim(mots(0))
            Case "A#", "Bb"
                TONA = "C#"
            Case "D#", "Eb"
                TONA = "F#"
            Case "G#", "Ab"
                TONA = "B"
            Case "C#", "Db"
                TONA = "E"
            Case "F#", "Gb"
                TONA = "A"
            Case "B"
                TONA = "D"
            Case "E"
                TONA = "G"
            Case "A"
                TONA = "C"
            Case "D"
                TONA = "F"
            Case "G"
                TONA = "Bb"
            Case "C"
                TONA = "Eb"
            Case "F"
                TONA = "Ab"
            Case Else
                TONA = "C"
        End Select

        If Langue = "fr" Then
            gamme = TradNote_AnglLatMaj(TONA)
        Else
            gamme = TONA
        End If
        Return gamme

    End Function


End Class
