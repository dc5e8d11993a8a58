' Builds and uses a grid of neighbouring keys for a chord. Maj_TonsVoisins splits the chord text
' into root and suffix, finds the root's index in TabNotes, then calls Maj_Total once per
' candidate key, using an index offset and a mode name. Maj_Total writes each key that differs
' from Label32 as a new Grid5 row. The shared counter ligneModulat is reset to 1 before the calls
' and raised before each write, so rows fill from 2 downward. Clicking a filled cell plays the
' chord or shows its key, and the clearing routines reset everything below the header row and
' right of the key column.
Imports System.IO.MemoryStream
Imports System.Math
Imports Microsoft.Win32

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub Grid5_MouseDown(sender As Object, e As MouseEventArgs)
        Dim rw As Integer
        Dim cl As Integer
        rw = Grid5.MouseRow
        cl = Grid5.MouseCol

        ' VB string comparison treats Nothing as "", so this exits for an empty cell.
        If Grid5.Cell(rw, cl).Text = Nothing And Trim(Grid5.Cell(rw, cl).Text) = "" Then
            Exit Sub
        End If

        Dim accord As String
        accord = Trim(Grid5.Cell(rw, cl).Text)
        Dim ligneSel, ligneFin As Integer
        Dim colsel, colfin As Integer

        ligneSel = Grid5.Selection.FirstRow
        ligneFin = Grid5.Selection.LastRow
        colsel = Grid5.Selection.FirstCol
        colfin = Grid5.Selection.LastCol
        LigneCoursGrid5 = rw
        ' Ctrl with a left click plays the clicked chord. The selection bounds read above are not
        ' used by this check.
        If accord <> "" And e.Button = MouseButtons.Left And My.Computer.Keyboard.CtrlKeyDown = True Then
            JouerAccord(accord)
        End If

        AccordGrid5 = Trim(Grid5.Cell(rw, cl).Text)

        ' Rows 0 and 1 are headers. Key rows start at 2, and column 0 holds the key name that
        ' Maj_Total wrote there.
        If rw > 1 Then
            AccordGrid5 = Grid5.Cell(rw, cl).Text
            TonalitéGrid5 = Trim(Grid5.Cell(rw, 0).Text)
            Maj_Cadence(AccordGrid5, TonalitéGrid5)

            LabModulat(0).Text = Trim(Label33.Text)
            LabModulat(1).Text = Trim(Grid5.Cell(rw, cl).Text)
            Label79.ForeColor = Color.Black
            Label79.Text = Trim(Grid5.Cell(rw, 0).Text)
            Label80.Visible = True

        End If
    End Sub

    Public Sub Maj_TonsVoisins(Accord)
        Dim tabA() As String
        Dim Fondamentale As String
        Dim Altération As Char
        Dim Typ As Integer
        Dim J As Integer
        ' Split with no argument breaks on whitespace, so "D m7" gives root "D" and suffix "m7",
        ' while a bare root gives one element and an empty suffix.
        tabA = Accord.split()
        Fondamentale = Trad_BemDiesNote(tabA(0))
        ' The selected combo index is shifted by 3 and passed unchanged through Maj_Total to
        ' Mode3.
        Typ = ComboBox9.SelectedIndex + 3

        Dim Typ_Accord As String
        If tabA.Length = 1 Then
            Typ_Accord = ""
        Else
            Typ_Accord = Trim(tabA(1))
        End If

        ' Resetting to 1 makes the first key that Maj_Total adds land in row 2.
        ligneModulat = 1

        ' Altération is set only for two-character note names, where the second character is the
        ' accidental.
        If Len(Fondamentale) = 2 Then
            Altération = Fondamentale(1)
        End If

        Dim clef1 As String = Trim(Altération.ToString)

        Maj_TabNotes_Majus(clef1)

        For J = 0 To TabNotes.Length - 1
            If Fondamentale = TabNotes(J) Then
                Exit For
            End If
        Next

        ' Each suffix chooses a fixed set of offsets from the root index and modes. For example,
        ' suffix "m" first asks for the major key at TabNotes(J + 3).
        Select Case Typ_Accord

            Case ""
                Maj_Total(J, "Maj", Typ, clef1)
                Maj_Total(J + 5, "Maj", Typ, clef1)
                Maj_Total(J + 7, "Maj", Typ, clef1)

                Maj_Total(J + 4, "MinH", Typ, clef1)
                Maj_Total(J + 5, "MinH", Typ, clef1)

                Maj_Total(J + 5, "MinM", Typ, clef1)
                Maj_Total(J + 7, "MinM", Typ, clef1)

            Case "m"

                Maj_Total(J + 3, "Maj", Typ, clef1)
                Maj_Total(J + 8, "Maj", Typ, clef1)
                Maj_Total(J + 10, "Maj", Typ, clef1)

                Maj_Total(J, "MinH", Typ, clef1)
                Maj_Total(J + 7, "MinH", Typ, clef1)

                Maj_Total(J, "MinM", Typ, clef1)
                Maj_Total(J + 10, "MinM", Typ, clef1)

            Case "mb5"

                Maj_Total(J + 1, "Maj", Typ, clef1)
                Maj_Total(J + 10, "MinH", Typ, clef1)
                Maj_Total(J + 1, "MinH", Typ, clef1)

                Maj_Total(J + 1, "MinM", Typ, clef1)
                Maj_Total(J + 3, "MinM", Typ, clef1)

            Case "M7"

                Maj_Total(J, "Maj", Typ, clef1)
                Maj_Total(J + 7, "Maj", Typ, clef1)
                Maj_Total(J + 4, "MinH", Typ, clef1)

            Case "7"
                Maj_Total(J + 5, "Maj", Typ, clef1)
                Maj_Total(J + 5, "MinH", Typ, clef1)
                Maj_Total(J + 5, "MinM", Typ, clef1)
                Maj_Total(J + 7, "MinM", Typ, clef1)

            Case "m7"
                Maj_Total(J + 10, "Maj", Typ, clef1)
                Maj_Total(J + 8, "Maj", Typ, clef1)
                Maj_Total(J + 3, "Maj", Typ, clef1)
                Maj_Total(J + 7, "MinH", Typ, clef1)
                Maj_Total(J + 10, "MinM", Typ, clef1)

            Case "m7b5"
                Maj_Total(J + 1, "Maj", Typ, clef1)
                Maj_Total(J + 10, "MinH", Typ, clef1)
                Maj_Total(J + 1, "MinM", Typ, clef1)
                Maj_Total(J + 3, "MinM", Typ, clef1)

            ' "7Dim" and any unlisted suffix add no rows.
            Case "7Dim"
            Case "mM7"
                Maj_Total(J, "MinH", Typ, clef1)
                Maj_Total(J, "MinM", Typ, clef1)
        End Select

    End Sub

    Public Sub Effacerselections()
        Dim r, c As Integer
        ' Only the background is reset, so the key text is kept and only highlighting is cleared.
        For r = 2 To Grid5.Rows - 1
            For c = 1 To Grid5.Cols - 1
                Grid5.Cell(r, c).BackColor = Color.Moccasin
            Next
        Next
    End Sub

    Public Sub EffacerTonVoisins()
        Dim r, c As Integer
        For r = 2 To Grid5.Rows - 1
            For c = 1 To Grid5.Cols - 1
                Grid5.Cell(r, c).Text = ""
                Grid5.Cell(r, c).BackColor = Color.Moccasin
            Next
        Next
    End Sub

    ''' <summary>
    ''' Builds the text "tonic mode" for the key at TabNotes(i) and adds a row only when it differs
    ''' from Label32. This skips the current key, and each added row advances ligneModulat.
    ''' </summary>
    Public Sub Maj_Total(i As Integer, Mode As String, typ As Integer, clef1 As String)
        Dim J, tonicl As Integer
        Dim Lab_tet, Lab_Tonique As String
        Dim tab() As String
        tonicl = Det_TonInitial()
        Lab_tet = Trim(Label32.Text)
        ' Reloads TabNotes for clef1 before indexing it with i.
        Maj_TabNotes_Majus(clef1)
        Lab_Tonique = Trim(TabNotes(i))
        Lab_Tonique = Det_ToniqueClef(Trim(Lab_Tonique), Trim(Mode))

        Dim Lab_Compare As String

        Lab_Compare = Trim(Lab_Tonique) & " " & Trim(Mode)

        If Lab_tet <> Lab_Compare Then
            ligneModulat = ligneModulat + 1
            Grid5.Cell(ligneModulat, 0).Text = Trim(Lab_Compare)
            Grid5.Cell(ligneModulat, 0).Font = New Font("Verdana", 8, FontStyle.Regular)
            Lab_Tonique = Retab_Mode(Trim(Lab_Tonique), Trim(Mode))
            Lab_tet = Mode3(Trim(Lab_Tonique), Trim(Mode), typ, False)

            ' Mode3 returns dash-separated values, and each one fills the next column, starting at
            ' column 1.
            tab = Lab_tet.Split("-"c)

            For J = 0 To tab.Length - 1
                Grid5.Cell(ligneModulat, J + 1).Text = tab(J)
            Next

        End If

    End Sub

    ''' <summary>
    ''' Also sets the shared Clef field. It becomes "b" for major A#, D#, G# and their lowercase
    ''' forms, and "#" otherwise. Only uppercase names are rewritten through Trad_DiesBem_Maj, and
    ''' every other note is returned trimmed.
    ''' </summary>
    Public Function Det_ToniqueClef(Note As String, Mode As String) As String
        Dim Tonique As String
        Tonique = Trim(Note)
        Clef = "#"
        If Mode = "Maj" Then
            Select Case Note
                Case "A#", "D#", "G#"
                    Tonique = Trad_DiesBem_Maj(Note)

                    Clef = "b"
                Case "a#", "d#", "g#"
                    Dim Inole As Integer
                    Inole = CInt(Trad_DiesBemNote(Note))
                    Inole = CInt(UCaseBémol(CStr(Inole)))
                    Clef = "b"
                Case Else
                    Clef = "#"
            End Select
        End If

        Return Tonique
    End Function

End Class
