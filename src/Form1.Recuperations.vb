' Reads the arrangement grid (Grid2) and the per-track controls of the form and turns them into
' plain values, mostly strings, for callers elsewhere in the program. Grid columns are measures,
' and a column counts as holding a chord when its row 2 is not blank. The sequence getters walk
' those columns from the Début control (or from column 1 for the "All" variants) and join one
' value per chord column with commas. Det_AccordPréced, Det_AccordSuiv, Det_RépetSuiv and
' Det_RépetPourFin handle a start or end that falls between chords. The per-track getters all
' resolve their control index through Det_IndexGénérateur.
Imports System.IO.Ports
Imports System.ComponentModel
Imports Midi
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Major keys and their relative minors (both MinH and MinM) share an index, running 0 to 11
    ''' from "C# Maj" down by fifths to "Ab Maj". An unrecognised string falls through with 0, the
    ''' same index as "C# Maj".
    ''' </summary>
    Function Det_TonalitéIndex(tona As String) As Integer
        Dim iDeb As Integer = 0
        Select Case tona
            Case "C# Maj"
                iDeb = 0
            Case "A# MinH", "A# MinM"
                iDeb = 0
            Case "F# Maj"
                iDeb = 1
            Case "D# MinH", "D# MinM"
                iDeb = 1
            Case "B Maj"
                iDeb = 2
            Case "G# MinH", "G# MinM"
                iDeb = 2
            Case "E Maj"
                iDeb = 3
            Case "C# MinH", "C# MinM"
                iDeb = 3
            Case "A Maj"
                iDeb = 4
            Case "F# MinH", "F# MinM"
                iDeb = 4
            Case "D Maj"
                iDeb = 5
            Case "B MinH", "B MinM"
                iDeb = 5
            Case "G Maj"
                iDeb = 6
            Case "E MinH", "E MinM"
                iDeb = 6
            Case "C Maj"
                iDeb = 7
            Case "A MinH", "A MinM"
                iDeb = 7
            Case "F Maj"
                iDeb = 8
            Case "D MinH", "D MinM"
                iDeb = 8
            Case "Bb Maj"
                iDeb = 9
            Case "G MinH", "G MinM"
                iDeb = 9
            Case "Eb Maj"
                iDeb = 10
            Case "C MinH", "C MinM"
                iDeb = 10
            Case "Ab Maj"
                iDeb = 11
            Case "F MinH", "F MinM"
                iDeb = 11
        End Select
        Return iDeb
    End Function

    ''' <summary>
    ''' Walks left from AccDépart, the start column included, to the nearest column with a chord,
    ''' and returns -1 when none is found at 1 or above. Example: chords in columns 2 and 6; from 5
    ''' it tests 5, 4 and 3 and returns 2.
    ''' </summary>
    Function Det_AccordPréced(AccDépart As Integer) As Integer
        Dim i As Integer = AccDépart
        Det_AccordPréced = -1

        Do While Trim(Grid2.Cell(2, i).Text) = "" And i >= 1
            i = i - 1
        Loop
        If i >= 1 Then
            Det_AccordPréced = i
        End If
    End Function

    ''' <summary>
    ''' Starts one column to the right of AccDépart, so the start column itself is never returned.
    ''' The loop also stops at NbMesuresGrid2 + 1, and that value is returned when no chord lies to
    ''' the right.
    ''' </summary>
    Function Det_AccordSuiv(AccDépart As Integer) As Integer
        Dim i As Integer = AccDépart + 1
        Det_AccordSuiv = -1

        Do While Trim(Grid2.Cell(2, i).Text) = "" And i <= NbMesuresGrid2
            i = i + 1
        Loop
        If i >= 1 Then
            Det_AccordSuiv = i
        End If

    End Function

    ''' <summary>
    ''' Marker-row text for each chord column from Début to the end of the grid.
    ''' </summary>
    ReadOnly Property Récup_MRQ As String
        Get
            Dim CountAcc As Integer = 0
            Dim j As Integer
            Dim ColDépart As Integer

            Dim mRQ() As String
            ColDépart = Début.Value
            ' Slot 0 exists before any chord is found, so with no chord in range Join returns one
            ' empty field.
            ReDim Preserve mRQ(0)

            ' When Début falls between chords, the first entry is the marker of the chord still
            ' sounding there. Scanning then resumes at the next chord, so the sounding chord is
            ' not listed twice.
            If Trim(Grid2.Cell(2, ColDépart).Text) = "" Then
                j = Det_AccordPréced(Début.Value)
                mRQ(0) = Trim(Grid2.Cell(LigneMarqueurGrid2, j).Text)
                ColDépart = Det_AccordSuiv(Début.Value)
                CountAcc = CountAcc + 1
            End If

            For j = ColDépart To NbMesuresGrid2
                If Trim(Grid2.Cell(2, j).Text) <> "" Then
                    ' Grows the array one slot at a time, only once CountAcc has passed the
                    ' highest index already allocated.
                    If CountAcc > UBound(mRQ) Then ReDim Preserve mRQ(CountAcc)
                    mRQ(CountAcc) = Trim(Grid2.Cell(LigneMarqueurGrid2, j).Text)
                    CountAcc = CountAcc + 1
                End If
            Next
            Return Join(mRQ, ",")
        End Get
    End Property

    ''' <summary>
    ''' Same as Récup_MRQ, but scans the whole grid from column 1, so no preceding-chord lookup is
    ''' needed.
    ''' </summary>
    ReadOnly Property Récup_AllMRQ As String
        Get
            Dim CountAcc As Integer = 0
            Dim j As Integer
            Dim ColDépart As Integer = 1

            Dim mRQ() As String
            ReDim Preserve mRQ(0)

            For j = ColDépart To NbMesuresGrid2
                If Trim(Grid2.Cell(2, j).Text) <> "" Then
                    If CountAcc > UBound(mRQ) Then ReDim Preserve mRQ(CountAcc)
                    mRQ(CountAcc) = Trim(Grid2.Cell(LigneMarqueurGrid2, j).Text)
                    CountAcc = CountAcc + 1
                End If
            Next
            Return Join(mRQ, ",")
        End Get
    End Property

    ''' <summary>
    ''' Répet-row values from Début up to the last chord (Det_NumDerAccord), not to the end of the
    ''' grid. A column is skipped unless both its chord cell and its Répet cell are filled.
    ''' </summary>
    ReadOnly Property Récup_Répet As String
        Get
            Dim CountAcc As Integer = 0
            Dim j As Integer
            Dim ColDépart As Integer
            Dim DerAcc As Integer

            Dim Répet() As String
            DerAcc = Det_NumDerAccord()
            ColDépart = Début.Value
            ReDim Preserve Répet(0)

            For j = ColDépart To DerAcc
                If Trim(Grid2.Cell(2, j).Text) <> "" And Trim(Grid2.Cell(LigneRépetGrid2, j).Text) <> "" Then
                    If CountAcc > UBound(Répet) Then ReDim Preserve Répet(CountAcc)
                    Répet(CountAcc) = Trim(Grid2.Cell(LigneRépetGrid2, j).Text)
                    CountAcc = CountAcc + 1
                End If
            Next
            Return Join(Répet, ",")
        End Get
    End Property

    ''' <summary>
    ''' Répet values for the range Début to Terme, with the first and last entries cut to fit that
    ''' range.
    ''' </summary>
    ReadOnly Property Récup_Répet2 As String
        Get
            Dim CountAcc As Integer = 0
            Dim j As Integer
            Dim ColDépart As Integer
            Dim DerAcc As Integer
            Dim Dernier As Integer

            Dim Répet() As String
            Dernier = Terme.Value
            ColDépart = Début.Value
            ReDim Preserve Répet(0)

            ' When Début falls between chords, the first entry is the number of measures left
            ' before the next chord, taken from Det_RépetSuiv.
            If Trim(Grid2.Cell(2, ColDépart).Text) = "" Then
                Répet(0) = Det_RépetSuiv(ColDépart)
                CountAcc = CountAcc + 1
                ColDépart = Det_AccordSuiv(Début.Value)
            End If

            For j = ColDépart To Dernier
                If Trim(Grid2.Cell(2, j).Text) <> "" And Trim(Grid2.Cell(LigneRépetGrid2, j).Text) <> "" Then
                    If CountAcc > UBound(Répet) Then ReDim Preserve Répet(CountAcc)
                    Répet(CountAcc) = Trim(Grid2.Cell(LigneRépetGrid2, j).Text)
                    CountAcc = CountAcc + 1
                End If
            Next
            ' After the For loop j equals Terme + 1, so j - 1 is the last column in range. If that
            ' column is blank, the final entry becomes the number of measures from the last chord
            ' up to Terme.
            If Trim(Grid2.Cell(2, j - 1).Text) = "" Then
                Répet(CountAcc - 1) = Det_RépetPourFin(Terme.Value, Début.Value)
            Else
                ' If Terme lands on a chord that is not the grid's last chord, that chord is kept
                ' for exactly one measure.
                DerAcc = Det_NumDerAccord()
                If j - 1 <> DerAcc Then
                    Répet(CountAcc - 1) = "1"
                End If
            End If


            Return Join(Répet, ",")
        End Get
    End Property

    ''' <summary>
    ''' Répet values for every chord column from 1 to the last chord, with no trimming at either
    ''' end.
    ''' </summary>
    ReadOnly Property Récup_AllRépet As String
        Get
            Dim CountAcc As Integer = 0
            Dim j As Integer
            Dim ColDépart As Integer
            Dim DerAcc As Integer

            Dim Répet() As String
            DerAcc = Det_NumDerAccord()
            ColDépart = 1
            ReDim Preserve Répet(0)

            For j = ColDépart To DerAcc
                If Trim(Grid2.Cell(2, j).Text) <> "" And Trim(Grid2.Cell(LigneRépetGrid2, j).Text) <> "" Then
                    If CountAcc > UBound(Répet) Then ReDim Preserve Répet(CountAcc)
                    Répet(CountAcc) = Trim(Grid2.Cell(LigneRépetGrid2, j).Text)
                    CountAcc = CountAcc + 1
                End If
            Next
            Return Join(Répet, ",")
        End Get
    End Property

    ''' <summary>
    ''' Counts the blank columns from AccDépart, the start included, up to the next chord. Example:
    ''' columns 5 and 6 blank and a chord in 7; from 5 the loop runs twice and returns 2.
    ''' </summary>
    Function Det_RépetSuiv(AccDépart As Integer) As Integer
        Dim i As Integer = AccDépart
        Dim j As Integer = 0
        Det_RépetSuiv = -1

        Do While Trim(Grid2.Cell(2, i).Text) = "" And i <= NbMesuresGrid2
            i = i + 1
            j = j + 1
        Loop
        If i >= 1 Then
            Det_RépetSuiv = j
        End If
    End Function

    ''' <summary>
    ''' Counts columns from Départ back to the nearest chord, both ends included. It stops early at
    ''' DebSeq so the count never reaches before the start of the sequence. Example: chord in 8,
    ''' columns 9 and 10 blank; from 10 it returns 3.
    ''' </summary>
    Function Det_RépetPourFin(Départ As Integer, DebSeq As Integer) As Integer
        Dim i As Integer = Départ
        Dim j As Integer = 1
        Det_RépetPourFin = -1

        Do While Trim(Grid2.Cell(2, i).Text) = "" And i <> DebSeq And i >= 1
            i = i - 1
            j = j + 1
        Loop
        If i >= 1 Then
            Det_RépetPourFin = j
        End If
    End Function

    ''' <summary>
    ''' IdentVariation value for each chord column from Début to the end of the grid. The Début
    ''' handling matches Récup_MRQ.
    ''' </summary>
    ReadOnly Property Récup_NumMagnéto As String
        Get
            Dim CountAcc As Integer = 0
            Dim j As Integer
            Dim ColDépart As Integer

            Dim NumDia() As String
            ColDépart = Début.Value
            ReDim Preserve NumDia(0)

            If Trim(Grid2.Cell(2, ColDépart).Text) = "" Then
                j = Det_AccordPréced(Début.Value)

                ' The preceding chord is taken here without checking its Répet cell, unlike the
                ' columns added by the loop below.
                NumDia(0) = IdentVariation(j)
                ColDépart = Det_AccordSuiv(Début.Value)
                CountAcc = CountAcc + 1
            End If

            For j = ColDépart To NbMesuresGrid2

                ' Inside the loop, a chord column is only listed when its Répet cell is also
                ' filled.
                If Trim(Grid2.Cell(2, j).Text) <> "" And Trim(Grid2.Cell(LigneRépetGrid2, j).Text) <> "" Then
                    If CountAcc > UBound(NumDia) Then ReDim Preserve NumDia(CountAcc)
                    NumDia(CountAcc) = IdentVariation(j)
                    CountAcc = CountAcc + 1
                End If
            Next
            Return Join(NumDia, ",")
        End Get
    End Property

    ''' <summary>
    ''' IdentVariation value for every chord column from column 1 whose Répet cell is filled.
    ''' </summary>
    ReadOnly Property Récup_AllNumMagnéto As String
        Get
            Dim CountAcc As Integer = 0
            Dim j As Integer
            Dim ColDépart As Integer

            Dim NumDia() As String

            ColDépart = 1
            ReDim Preserve NumDia(0)
            For j = ColDépart To NbMesuresGrid2
                If Trim(Grid2.Cell(2, j).Text) <> "" And Trim(Grid2.Cell(LigneRépetGrid2, j).Text) <> "" Then
                    If CountAcc > UBound(NumDia) Then ReDim Preserve NumDia(CountAcc)

                    NumDia(CountAcc) = IdentVariation(j)
                    CountAcc = CountAcc + 1
                End If
            Next
            Return Join(NumDia, ",")
        End Get
    End Property

    ReadOnly Property Récup_Répéter As Boolean
        Get
            Return Répéter.Checked
        End Get
    End Property

    Property PDébut As Decimal
        Get
            Return Début.Value
        End Get
        Set(ByVal value As Decimal)
            Début.Value = value
        End Set
    End Property

    Property PFin As Decimal
        Get
            ' Assigning the Decimal to an Integer rounds it to the nearest whole number, with ties
            ' going to the even number. So 4.5 gives 4 and 5.5 gives 6, and the getter always
            ' returns a whole value.
            Dim FinArrondie As Integer = Terme.Value
            Return FinArrondie
        End Get
        Set(ByVal value As Decimal)
            Terme.Value = value
        End Set
    End Property

    ReadOnly Property Récup_ExportCTRL As Boolean
        Get
            Return ExporterCTRL
        End Get
    End Property

    ''' <summary>
    ''' Like the other getters taking a track and a Magnéto, it converts the pair into one index
    ''' with Det_IndexGénérateur and reads the control at that index.
    ''' </summary>
    ReadOnly Property Récup_Durée(PisteMidi As Integer, Magnéto As Integer) As String
        Get
            Dim IdxGen As Integer = Det_IndexGénérateur(PisteMidi, Magnéto)
            Return Trim(PisteDurée(IdxGen).Text)
        End Get
    End Property

    ''' <summary>
    ''' Indexed by the MIDI track alone, not by the generator index. The numeric Value is returned
    ''' converted to a String.
    ''' </summary>
    ReadOnly Property Récup_Volume(PisteMidi As Integer) As String
        Get
            Return Mix.PisteVolume(PisteMidi).Value
        End Get
    End Property

    ReadOnly Property Récup_VolumeActif(PisteMidi As Integer) As Boolean
        Get
            Return Mix.muteVolume(PisteMidi).Checked
        End Get
    End Property

    ReadOnly Property Récup_Mute(PisteMidi As Integer, Magnéto As Integer) As String
        Get
            Dim IdxGen As Integer = Det_IndexGénérateur(PisteMidi, Magnéto)
            ' The Boolean Checked state is converted to the String "True" or "False"; the same
            ' applies to Récup_Delay and Récup_DébutSouche.
            Return SelBloc(IdxGen).Checked
        End Get
    End Property

    ReadOnly Property Récup_Delay(PisteMidi As Integer, Magnéto As Integer) As String
        Get
            Dim IdxGen As Integer = Det_IndexGénérateur(PisteMidi, Magnéto)
            Return PisteDelay(IdxGen).Checked
        End Get
    End Property

    ReadOnly Property Récup_DébutSouche(PisteMidi As Integer, Magnéto As Integer) As String
        Get
            Dim IdxGen As Integer = Det_IndexGénérateur(PisteMidi, Magnéto)
            Return PisteDébut(IdxGen).Checked
        End Get
    End Property

    ReadOnly Property Récup_Accent(PisteMidi As Integer, Magnéto As Integer) As String
        Get
            Dim IdxGen As Integer = Det_IndexGénérateur(PisteMidi, Magnéto)
            Return Trim(PisteAccent(IdxGen).Text)
        End Get
    End Property

    ReadOnly Property Récup_Octave(PisteMidi As Integer, Magnéto As Integer) As String
        Get
            Dim IdxGen As Integer = Det_IndexGénérateur(PisteMidi, Magnéto)
            Return Trim(PisteOctave(IdxGen).Text)
        End Get
    End Property

    ReadOnly Property Récup_PRG(PisteMidi As Integer, Magnéto As Integer) As String
        Get
            Dim IdxGen As Integer = Det_IndexGénérateur(PisteMidi, Magnéto)
            ' Shifts the list position down by one, so the first entry gives -1, entry 3 gives 2,
            ' and no selection (SelectedIndex -1) gives -2.
            Return PistePRG(IdxGen).SelectedIndex - 1
        End Get
    End Property

    ReadOnly Property Récup_Dyn(PisteMidi As Integer, Magnéto As Integer) As String
        Get
            Dim IdxGen As Integer = Det_IndexGénérateur(PisteMidi, Magnéto)
            Return Trim(PisteDyn(IdxGen).Text)
        End Get
    End Property

    ReadOnly Property Récup_Dyn2(PisteMidi As Integer, Magnéto As Integer) As String
        Get
            Dim IdxGen As Integer = Det_IndexGénérateur(PisteMidi, Magnéto)
            ' The control's numeric Value is returned as its String form.
            Return PisteDyn2(IdxGen).Value
        End Get
    End Property

    ReadOnly Property Récup_PAN(PisteMidi As Integer, Magnéto As Integer) As String
        Get
            Dim IdxGen As Integer = Det_IndexGénérateur(PisteMidi, Magnéto)
            ' Det_PAN's choices 1, 2 and 3 become the MIDI pan values 0 (hard left), 64 (centre)
            ' and 127 (hard right). Any other result also gives 0.
            Dim ChoixPan As Integer = Det_PAN(IdxGen)
            Select Case ChoixPan
                Case 1
                    Return "0"
                Case 2
                    Return "64"
                Case 3
                    Return "127"
                Case Else
                    Return "0"
            End Select
        End Get
    End Property

    ReadOnly Property Récup_Souche(PisteMidi As Integer, Magnéto As Integer) As String
        Get
            Dim IdxGen As Integer = Det_IndexGénérateur(PisteMidi, Magnéto)
            Return Trim(PisteSouche(IdxGen).Text)
        End Get
    End Property

    ReadOnly Property Récup_Retard(PisteMidi As Integer, Magnéto As Integer) As String
        Get
            Dim IdxGen As Integer = Det_IndexGénérateur(PisteMidi, Magnéto)
            ' The text "off" becomes "0", so callers always receive a number.
            If Trim(PisteRetard(IdxGen).Text) = "off" Then
                Return "0"
            Else
                Return Trim(PisteRetard(IdxGen).Text)
            End If
        End Get
    End Property

    ReadOnly Property Récup_Motif(PisteMidi As Integer, Magnéto As Integer) As String
        Get
            Dim IdxGen As Integer = Det_IndexGénérateur(PisteMidi, Magnéto)
            Return Trim(BoutMotif(IdxGen).Text)
        End Get
    End Property

End Class
