Imports System.AppDomain
Imports System.IO
Imports Microsoft.Win32

Imports Midi
Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Stores the chord of event (m, t, ct) and shows it in row 1, column m of Grid2.
    ''' </summary>
    Public Sub EcritureAccordDsGrid2_2(ByVal Tonalité As String, ByVal Accord As String, ByVal Gamme As String, ByVal Mode As String, ByVal m As Integer, ByVal t As Integer, ByVal ct As Integer)
        DerGridCliquée = GridCours.Grid2

        Dim MotsTonalité() As String
        Dim Ton As String
        Dim SigneClef As String

        SigneClef = TonalitéDsClef(Tonalité)

        ' In a flat key every name is turned into flats before storing, so the stored names follow
        ' the key signature.
        If SigneClef = "b" Then
            Tonalité = TradAcc_DieseEnBem(Tonalité)
            Accord = TradAcc_DieseEnBem(Accord)
            Gamme = TradAcc_DieseEnBem(Gamme)
            Mode = TradAcc_DieseEnBem(Mode)
        End If
        TableEventH(m, t, ct).Tonalité = Trim(Tonalité)
        TableEventH(m, t, ct).Accord = Trim(Accord)
        TableEventH(m, t, ct).Gamme = Trim(Gamme)
        TableEventH(m, t, ct).Mode = Trim(Mode)
        ' Redraw is held off while cells change and turned back on after Refresh, so the grid
        ' repaints once.
        Me.Grid2.AutoRedraw = False
        ' An empty cell gets the chord name, in French note names when Langue is "fr"; a filled
        ' cell is rewritten from ChaineAccord(m) instead.
        If Trim(Grid2.Cell(1, m).Text) = "" Then
            Grid2.Cell(1, m).Alignment = 10
            Grid2.Cell(1, m).Text = Accord
            If Langue = "fr" Then
                Grid2.Cell(1, m).Text = TradAcc_AnglLat(Accord)
            End If


            Grid2.Cell(1, m).Locked = True
            Grid2.ReadonlyFocusRect = FlexCell.FocusRectEnum.Off
        Else
            Grid2.Cell(1, m).Text = ChaineAccord(m)
        End If
        Grid2.Refresh()
        Me.Grid2.AutoRedraw = True
        MotsTonalité = Split(Trim(Tonalité), " ")
        Ton = MotsTonalité(0)

        ' Column 1 is left uncolored; other columns take the colors of the key's first word.
        If m <> 1 Then
            Me.Grid2.AutoRedraw = False
            Grid2.Cell(1, m).BackColor = DicoCouleur(Ton)
            Grid2.Cell(1, m).ForeColor = DicoCouleurLettre(Ton)
            Me.Grid2.Refresh()

            Me.Grid2.AutoRedraw = True
        End If

        Me.Refresh()

    End Sub

    Private Sub EtendreNote1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtendreNote1.Click

        ' The handler flips the check itself and then copies the new state to the marked slots.
        If EtendreNote1.Checked Then
            EtendreNote1.Checked = False

        Else
            EtendreNote1.Checked = True
        End If
        Maj_ChoixEtendre(0, EtendreNote1.Checked)
    End Sub
    Private Sub EtendreNote2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EtendreNote2.Click
        If EtendreNote2.Checked Then
            EtendreNote2.Checked = False
        Else
            EtendreNote2.Checked = True
        End If

        Maj_ChoixEtendre(1, EtendreNote2.Checked)
    End Sub

    Private Sub EtendreNote3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EtendreNote3.Click
        If EtendreNote3.Checked Then
            EtendreNote3.Checked = False
        Else
            EtendreNote3.Checked = True
        End If
        Maj_ChoixEtendre(2, EtendreNote3.Checked)
    End Sub

    Private Sub EtendreNote4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EtendreNote4.Click
        If EtendreNote4.Checked Then
            EtendreNote4.Checked = False
        Else
            EtendreNote4.Checked = True
        End If

        Maj_ChoixEtendre(3, EtendreNote4.Checked)
    End Sub

    Private Sub EtendreNote5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EtendreNote5.Click
        If EtendreNote5.Checked Then
            EtendreNote5.Checked = False
        Else
            EtendreNote5.Checked = True
        End If
        Maj_ChoixEtendre(4, EtendreNote5.Checked)

    End Sub
    ''' <summary>
    ''' Applies one extension choice, index 0 to 4, to every TabTons slot marked in red, through
    ''' that slot's table row and degree.
    ''' </summary>
    Public Sub Maj_ChoixEtendre(ByVal EtendreChoisi As Integer, ByVal EtendreValeur As Boolean)
        Dim t As Integer
        Dim m As Integer
        Dim p As Integer

        For t = 0 To 20
            If TabTons(t).BackColor = Color.Red Then
                m = Det_LigneTableGlobale(t)
                p = Det_IndexDegré2(t)
                TableCoursAcc(m, p).EtendreChecked(EtendreChoisi) = EtendreValeur
            End If
        Next
    End Sub
    Private Sub CAD_EtendreNote1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CAD_EtendreNote1.Click
        If CAD_EtendreNote1.Checked Then
            CAD_EtendreNote1.Checked = False
        Else
            CAD_EtendreNote1.Checked = True
        End If
        ' Only the entry of the current CAD_LabelCours changes.
        CAD_TableCoursAcc(CAD_LabelCours).EtendreChecked(0) = CAD_EtendreNote1.Checked
    End Sub

    Private Sub CAD_EtendreNote2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CAD_EtendreNote2.Click
        If CAD_EtendreNote2.Checked Then
            CAD_EtendreNote2.Checked = False
        Else
            CAD_EtendreNote2.Checked = True
        End If
        CAD_TableCoursAcc(CAD_LabelCours).EtendreChecked(1) = CAD_EtendreNote2.Checked
    End Sub

    Private Sub CAD_EtendreNote3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CAD_EtendreNote3.Click
        If CAD_EtendreNote3.Checked Then
            CAD_EtendreNote3.Checked = False
        Else
            CAD_EtendreNote3.Checked = True
        End If
        CAD_TableCoursAcc(CAD_LabelCours).EtendreChecked(2) = CAD_EtendreNote3.Checked
    End Sub

    Private Sub CAD_EtendreNote4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CAD_EtendreNote4.Click
        If CAD_EtendreNote4.Checked Then
            CAD_EtendreNote4.Checked = False
        Else
            CAD_EtendreNote4.Checked = True
        End If
        CAD_TableCoursAcc(CAD_LabelCours).EtendreChecked(3) = CAD_EtendreNote4.Checked

    End Sub

    Private Sub CAD_EtendreNote5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CAD_EtendreNote5.Click
        If CAD_EtendreNote5.Checked Then
            CAD_EtendreNote5.Checked = False
        Else
            CAD_EtendreNote5.Checked = True
        End If
        CAD_TableCoursAcc(CAD_LabelCours).EtendreChecked(4) = CAD_EtendreNote5.Checked
    End Sub
#Disable Warning BC42105 ' Function ne possède pas de valeur de retour pour toutes les chemins de code
#Disable Warning BC42105 ' Function ne possède pas de valeur de retour pour toutes les chemins de code
#Disable Warning BC42105 ' Function ne possède pas de valeur de retour pour toutes les chemins de code
#Disable Warning BC42105 ' Function ne possède pas de valeur de retour pour toutes les chemins de code
    <System.Security.Permissions.SecurityPermission( _
        System.Security.Permissions.SecurityAction.LinkDemand, ControlDomainPolicy:=True)> _
    Private Sub Form1_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Dim ActivationInfo As System.AppDomainSetup = _
            AppDomain.CurrentDomain.SetupInformation
        ' Any failure while reading the activation data or opening the file is ignored, and the
        ' form stays open without a file.
        Try
            If Not (ActivationInfo.ActivationArguments Is Nothing) Then

                ' ClickOnce does not pass command-line arguments
                ' when invoked via the protocol handler. It uses
                ' the ActivationData instead.

                If ActivationInfo.ActivationArguments.ActivationData.Count >= 1 Then

                    ' We only expect a single file to be passed in to 
                    ' the executable via the protocol handler.

                    FichierEntréSurClic = ActivationInfo.ActivationArguments.ActivationData(0)
                    Ouvrir2()

                End If

            ElseIf Reflection.Assembly.GetEntryAssembly() Is Reflection.Assembly.GetExecutingAssembly() AndAlso My.Application.CommandLineArgs.Count >= 1 Then
                ' Outside ClickOnce, the file comes as the first command-line argument.
                FichierEntréSurClic = My.Application.CommandLineArgs(0)
                Ouvrir2()
            End If
        Catch ex As Exception
        End Try

    End Sub
#Enable Warning BC42105 ' Function ne possède pas de valeur de retour pour toutes les chemins de code
#Enable Warning BC42105 ' Function ne possède pas de valeur de retour pour toutes les chemins de code
#Enable Warning BC42105 ' Function ne possède pas de valeur de retour pour toutes les chemins de code
#Enable Warning BC42105 ' Function ne possède pas de valeur de retour pour toutes les chemins de code


#Disable Warning BC42105 ' Function ne possède pas de valeur de retour pour toutes les chemins de code
#Disable Warning BC42105 ' Function ne possède pas de valeur de retour pour toutes les chemins de code
#Disable Warning BC42105 ' Function ne possède pas de valeur de retour pour toutes les chemins de code
    ''' <summary>
    ''' Zone-based variant: goes through zones 0 to 12, skipping those whose start is "---", and
    ''' redraws with Maj_AffVoicing.
    ''' </summary>
    Public Sub Calcul_AutoVoicingZ_old()

        Try
            RAZ_TableNotesAccordsZ()
            Dim DebutZ
            Dim TermeZ
            Dim m As Integer
            Dim t As Integer
            Dim acc As String
            Dim NotesaccordsTab() As String

            For t = 0 To 12
                If TZone(t).DébutZ <> "---" Then
                    DebutZ = Val(TZone(t).DébutZ)
                    TermeZ = Val(TZone(t).TermeZ)


                    For m = DebutZ To TermeZ
                        acc = TableEventH(m, 1, 1).Accord
                        TableNotesAccordsZ(m, 1, 1) = ""
                        If Trim(acc) <> "" Then
                            NotesaccordsTab = Split(acc, " ")
                            NotesaccordsTab(0) = TradD(NotesaccordsTab(0))
                            If UBound(NotesaccordsTab) > 0 Then
                                acc = Trim(NotesaccordsTab(0) + " " + NotesaccordsTab(1))

                            End If
                            acc = Det_NotesAccord(Trim(acc))
                            acc = Trad_ListeNotesEnD(Trim(acc), "-")

                            TableNotesAccordsZ(m, 1, 1) = Trim(Maj_NotesCommunes(Trim(acc), t)) ' la ligne 1 est réservé aux notes imposées harmoniquement



                        End If
                    Next
                End If
            Next

            Maj_AffVoicing()


        Catch MyException As Exception
            If LangueIHM = "fr" Then
                MessageHV.PTitre = "Avertissement"
                MessageHV.PContenuMess = "Erreur interne : procédure Calcul_AutoVoicingZ : " + MyException.Message
                MessageHV.PTypBouton = "OK"

            Else
                MessageHV.PTitre = "Warning"
                MessageHV.PContenuMess = "Internal Error : procédure Calcul_AutoVoicingZ :  " + MyException.Message
                MessageHV.PTypBouton = "OK"

            End If

            Cacher_FormTransparents()
            MessageHV.ShowDialog()
            End
        End Try
    End Sub
#Enable Warning BC42105 ' Function ne possède pas de valeur de retour pour toutes les chemins de code
#Enable Warning BC42105 ' Function ne possède pas de valeur de retour pour toutes les chemins de code
#Enable Warning BC42105 ' Function ne possède pas de valeur de retour pour toutes les chemins de code


#Disable Warning BC42105 ' Function ne possède pas de valeur de retour pour toutes les chemins de code
#Disable Warning BC42105 ' Function ne possède pas de valeur de retour pour toutes les chemins de code
    ''' <summary>
    ''' Recomputes the voicing of every chord from 1 to the last one, and does nothing when there is
    ''' no chord. Only the first two space-separated words of a chord are used, the first one passed
    ''' through TradD.
    ''' </summary>
    Public Sub Calcul_AutoVoicingZ()
        Dim m As Integer
        Dim acc As String
        Dim NotesaccordsTab() As String

        Dim NumDerAcc As Integer = Det_NumDerAccord()
        If NumDerAcc = -1 Then
            Exit Sub
        End If
        Try
            RAZ_TableNotesAccordsZ()


            For m = 1 To NumDerAcc
                TableNotesAccordsZ(m, 1, 1) = ""
                acc = TableEventH(m, 1, 1).Accord
                If Trim(acc) <> "" Then
                    NotesaccordsTab = Split(acc, " ")
                    NotesaccordsTab(0) = TradD(NotesaccordsTab(0))
                    If UBound(NotesaccordsTab) > 0 Then
                        acc = Trim(NotesaccordsTab(0) + " " + NotesaccordsTab(1))

                    End If
                    acc = Det_NotesAccord(Trim(acc))
                    ' The notes are joined with "-" because Maj_NotesCommunes2 splits on that
                    ' character.
                    acc = Trad_ListeNotesEnD(Trim(acc), "-")

                    TableNotesAccordsZ(m, 1, 1) = Trim(Maj_NotesCommunes2(Trim(acc), TableEventH(m, 1, 1).Racine)) ' la ligne 1 est réservé aux notes imposées harmoniquement
                    acc = TableNotesAccordsZ(m, 1, 1)
                    ' Transform reads the space-separated, octave-tagged result of
                    ' Maj_NotesCommunes2.
                    TableNotesAccordsZ(m, 1, 1) = Trim(Transform(acc))

                End If
            Next

            Maj_VueNotes()


        Catch MyException As Exception
            If LangueIHM = "fr" Then
                MessageHV.PTitre = "Avertissement"
                MessageHV.PContenuMess = "Erreur interne : procédure Calcul_AutoVoicingZ : " + MyException.Message + "Valeur de m = " + Str(m) + " TableEventH(m, 1, 1).Accord = " + TableEventH(m, 1, 1).Accord + "TableNotesAccordsZ(m, 1, 1) =" + TableNotesAccordsZ(m, 1, 1)
                MessageHV.PTypBouton = "OK"

            Else
                MessageHV.PTitre = "Warning"
                MessageHV.PContenuMess = "Internal Error : procédure Calcul_AutoVoicingZ :  " + MyException.Message + "Valeur de m = " + Str(m)
                MessageHV.PTypBouton = "OK"

            End If

            Cacher_FormTransparents()
            MessageHV.ShowDialog()
            End
        End Try
    End Sub

    ''' <summary>
    ''' Applies the two voicing options to a space-separated chord. ComboBox11 picks the note
    ''' doubled an octave higher and ComboBox12 the note dropped an octave, so both indexes must lie
    ''' within the chord's note count. Twelve positions in ValNoteCubase make one octave, and 0 to
    ''' 127 is the accepted range.
    ''' </summary>
    Private Function Transform(ByVal acc As String) As String
        Dim AccTransf As String = Trim(acc)
        Dim s As Integer
        Dim NotesaccordsTab() As String = acc.Split()
        Dim Note As String
        Dim PosDoublée As Integer
        Dim PosBasse As Integer

        ' Notes are looked up in upper case, so ValNoteCubase must hold upper-case names.
        Note = Trim(NotesaccordsTab(ComboBox11.SelectedIndex))
        PosDoublée = ValNoteCubase.IndexOf(UCase(Note))

        Note = Trim(NotesaccordsTab(ComboBox12.SelectedIndex))
        PosBasse = ValNoteCubase.IndexOf(UCase(Note))

        ' A fourth note is added only to a three-note chord: with PosDoublée = 60 it is the note at 72,
        ' and it is skipped when above 127.
        If Fournotes.Checked And NotesaccordsTab.Count = 3 Then
            PosDoublée = PosDoublée + 12
            If PosDoublée <= 127 Then
                Note = ValNoteCubase(PosDoublée)
                ReDim Preserve NotesaccordsTab(3)
                NotesaccordsTab(3) = LCase(Note)
                AccTransf = Join(NotesaccordsTab, " ")
            End If

        End If

        ' Lowering runs after the fourth note is added, so with both options on, the doubled note
        ' is part of the sort too.
        If Bassemoins1.Checked Then
            PosBasse = PosBasse - 12
            If PosBasse >= 0 Then
                Note = ValNoteCubase(PosBasse)
                For s = 0 To NotesaccordsTab.Count - 1
                    NotesaccordsTab(s) = UCase(NotesaccordsTab(s))
                Next
                NotesaccordsTab(ComboBox12.SelectedIndex) = Trim(Note)
                ' After the bass drops, the notes are re-sorted by position so the list stays
                ' lowest first: 60 64 67 with ComboBox12 on index 2 becomes 55 60 64.
                Dim TabPositions(NotesaccordsTab.Count - 1) As Integer
                Dim i As Integer

                ' Every note must be found here in upper case, which is why all of them were
                ' upper-cased above.
                For i = 0 To NotesaccordsTab.Count - 1
                    TabPositions(i) = ValNoteCubase.IndexOf(NotesaccordsTab(i)) ' Initialise l’élément du tableau.
                Next
                Array.Sort(TabPositions)
                For i = 0 To NotesaccordsTab.Count - 1
                    NotesaccordsTab(i) = LCase(ValNoteCubase(TabPositions(i)))

                Next

                AccTransf = Join(NotesaccordsTab, " ")
            End If

        End If
        Return AccTransf

    End Function

#Enable Warning BC42105 ' Function ne possède pas de valeur de retour pour toutes les chemins de code
#Enable Warning BC42105 ' Function ne possède pas de valeur de retour pour toutes les chemins de code
    ''' <summary>
    ''' Places each chord note in an octave. Root is a note followed by its octave number: "e3"
    ''' gives note "e" and octave 3, "a-1" gives note "a" and octave -1. Renv lists the chord's
    ''' notes separated by "-". The result is as many placed notes as Renv holds, space-separated,
    ''' each with its octave appended.
    ''' </summary>
    Public Function Maj_NotesCommunes2(ByVal Renv As String, ByVal Root As String) As String
        Dim i As Integer
        Dim k As Integer
        Dim LongNote As Integer
        Dim LongOctave As Integer
        Dim index As Integer
        Dim Notesciblestab() As String
        Dim Note As String
        Dim Octave As Integer
        Dim AccordNotes As String = ""
        Dim Racine As String = Trim(Root)
        Dim NbrNotes As Integer

        Dim start As Integer
        ' A "-" in the second-last position means a negative octave, so the last two characters
        ' are the octave rather than one.
        If Mid(Racine, Len(Racine) - 1, 1) <> "-" Then
            LongNote = Len(Racine) - 1
            LongOctave = 1
        Else
            LongNote = Len(Racine) - 2
            LongOctave = 2
        End If
        Note = Mid(Racine, 1, LongNote)

        Octave = Microsoft.VisualBasic.Right(Racine, LongOctave)

        Notesciblestab = Split(Renv, "-")

        NbrNotes = UBound(Notesciblestab) + 1



        ' Tessiture is reset first, otherwise marks left by the previous chord would be placed
        ' again.
        Call Init_Tessiture()
        For k = 0 To UBound(Notesciblestab)
            For t = 0 To UBound(Tessiture)
                If Notesciblestab(k) = Tessiture(t).NoteTessiture Then
                    Tessiture(t).NoteAccord = Notesciblestab(k)
                End If

            Next
        Next

        For t = 0 To UBound(Tessiture)
            If Note = Tessiture(t).NoteTessiture Then
                index = t
                Exit For ' on a trouvé la note à laquelle on veut ajouter  le chiffrage
            End If
        Next
        start = index
        ' Walks upward from the root's slot. Each time the slot counter passes 11 the octave rises
        ' by one, so root slot 10 in octave 3 gives octave 3 to slots 10 and 11 and octave 4 from
        ' slot 12 on.
        For k = start To UBound(Tessiture)
            If Tessiture(k).NoteAccord <> "" Then AccordNotes = Trim(AccordNotes + " " + Tessiture(k).NoteAccord + Trim(Str(Octave)))

            index = index + 1
            If index > 11 Then
                Octave = Octave + 1
                index = 0
            End If
            Notesciblestab = Split(AccordNotes, " ")


        Next

        AccordNotes = ""
        ' Keeps only the first NbrNotes placed notes, counted from the root upward.
        For k = 0 To NbrNotes - 1
            AccordNotes = AccordNotes + " " + Notesciblestab(k)
        Next


        Return Trim(AccordNotes)
    End Function
#Enable Warning BC42105 ' Function ne possède pas de valeur de retour pour toutes les chemins de code
#Enable Warning BC42105 ' Function ne possède pas de valeur de retour pour toutes les chemins de code

#Disable Warning BC42105 ' Function ne possède pas de valeur de retour pour toutes les chemins de code
    ''' <summary>
    ''' Writes each column's notes from row 5 upward, so the first, lowest note sits at the bottom
    ''' and up to five notes fit in rows 5 to 1. Columns 1 to 59 are read, and nothing is drawn
    ''' while JeuxActif is set.
    ''' </summary>
    Public Sub Maj_AffVoicing()
        If JeuxActif = False Then

            Dim i As Integer
            Dim j As Integer
            Dim NotesacctabZ() As String
            For i = 1 To Grid7.Rows - 1
                For j = 1 To Grid7.Cols - 1
                    Grid7.Cell(i, j).Text = ""
                    Grid7.Cell(i, j).BackColor = Color.White
                Next j
            Next i

            For j = 1 To 59
                If Trim(TableNotesAccordsZ(j, 1, 1)) <> "" Then
                    NotesacctabZ = Split(Trim(TableNotesAccordsZ(j, 1, 1)))
                    i = 5
                    For p = 0 To UBound(NotesacctabZ)
                        If Trim(Grid7.Cell(i, j).Text) <> NotesacctabZ(p) And Trim(Grid7.Cell(i, j).Text) <> "" Then
                            Grid7.Cell(i, j).BackColor = Color.Orange
                        Else
                            Grid7.Cell(i, j).BackColor = Color.White
                        End If
                        Grid7.Cell(i, j).Text = NotesacctabZ(p)
                        i = i - 1
                    Next
                Else
                    For p = 1 To 5
                        Grid7.Cell(p, j).Text = ""
                    Next
                End If
            Next
        End If
    End Sub
#Enable Warning BC42105 ' Function ne possède pas de valeur de retour pour toutes les chemins de code

    Public Sub VoicingView_Clear()
        Dim i As Integer
        Dim j As Integer


        For i = 1 To Grid7.Rows - 1
            For j = 1 To Grid7.Cols - 1
                Grid7.Cell(i, j).BackColor = Color.White
                Grid7.Cell(i, j).Text = ""
            Next j
        Next i

    End Sub
    ''' <summary>
    ''' Lowers one voice an octave for zone tracks when the zone asks for it. VoixAsso_OctaveMoins1
    ''' holds a 1-based voice number, so "3" lowers the third note; an empty or non-numeric value
    ''' gives -1 and changes nothing. If the note cannot drop 12 places in ListNotesd, or the track
    ''' is "PisteHorsZone", b comes back trimmed and otherwise unchanged.
    ''' </summary>
    Public Function Maj_Large_BasseMoins1(ByVal b As String, typPiste As String, Zone As Integer) As String
        Dim NotesaccordsTab() As String
        Dim PosNote As Integer
        Dim i As Integer
        Dim AUneValeur As Boolean = False

        NotesaccordsTab = Split(b)
        Select Case (typPiste)
            Case "PisteHorsZone"
            Case "PisteZone"
                If TZone(Zone).OctaveMoins1 Then
                    i = Val(TZone(Zone).VoixAsso_OctaveMoins1) - 1

                    If i <= UBound(NotesaccordsTab) And i <> -1 Then

                        PosNote = ListNotesd.IndexOf(NotesaccordsTab(i))
                        If PosNote - 12 >= 0 Then
                            NotesaccordsTab(i) = ListNotesd(PosNote - 12)
                            AUneValeur = True
                        End If
                    End If
                End If

        End Select


        If AUneValeur Then
            Return String.Join(" ", NotesaccordsTab)
        Else
            Return Trim(b)
        End If


    End Function

    ''' <summary>
    ''' Returns "b" as soon as any word has "b" as its second character, else "#".
    ''' </summary>
    Public Function AccordBemDies(ByVal accord As String)
        ' à partir d'un accord en bemol ou dièse, détermine si sa tonique est en dièse ou bémol, hors du module jazzÔ
        Dim Liste() As String
        Dim i As Integer
        Dim Signe

        Liste = Split(accord)
        Signe = "#"
        For i = 0 To UBound(Liste)
            If Mid(Liste(i), 2, 1) = "b" Then
                Signe = "b"
                Exit For
            End If
        Next

        Return Signe
    End Function
    ''' <summary>
    ''' Only the last character of the setting is read and turned from 1-based to 0-based: "2" gives
    ''' 1 and an empty setting gives -1. An unknown typPiste gives 0.
    ''' </summary>
    Public Function Det_NumVoix_OctaveMoins1(ByVal typPiste As String, Zone As Integer) As Integer

        Det_NumVoix_OctaveMoins1 = 0
        Dim s As String

        Select Case (typPiste)
            Case "PisteHorsZone"

                s = THorsZone.VoixAsso_OctaveMoins1
                Det_NumVoix_OctaveMoins1 = Val(Microsoft.VisualBasic.Right(s, 1)) - 1

            Case "PisteZone"
                s = TZone(Zone).VoixAsso_OctaveMoins1

                Det_NumVoix_OctaveMoins1 = Val(Microsoft.VisualBasic.Right(s, 1)) - 1
        End Select

        Return Det_NumVoix_OctaveMoins1

    End Function
    ''' <summary>
    ''' Same rule as the octave-down voice, applied to the octave-up setting.
    ''' </summary>
    Public Function Det_NumVoix_OctavePlus1(ByVal typPiste As String, Zone As Integer) As Integer

        Det_NumVoix_OctavePlus1 = 0
        Dim s As String

        Select Case (typPiste)
            Case "PisteHorsZone"

                s = THorsZone.VoixAsso_OctavePlus1
                Det_NumVoix_OctavePlus1 = Val(Microsoft.VisualBasic.Right(s, 1)) - 1

            Case "PisteZone"
                s = TZone(Zone).VoixAsso_OctavePlus1

                Det_NumVoix_OctavePlus1 = Val(Microsoft.VisualBasic.Right(s, 1)) - 1
        End Select

        Return Det_NumVoix_OctavePlus1
    End Function

    ''' <summary>
    ''' Resets row 0 to beige, except green columns, which keep their mark.
    ''' </summary>
    Public Sub RAZ_MarqAutoVoice()


        Me.Grid2.AutoRedraw = False
        Dim u As Integer
        For u = 0 To Me.Grid2.Cols - 1

            If Me.Grid2.Cell(0, u).BackColor <> Color.Green Then Me.Grid2.Cell(0, u).BackColor = Color.Beige

        Next
        Me.Grid2.Refresh()
        Me.Grid2.AutoRedraw = True

    End Sub
    ''' <summary>
    ''' Moves a gray marker along row 0 of Grid2, one column per tick from ColDeb to Colfin, while
    ''' green columns keep their color. At Colfin every non-green column in the range turns gray and
    ''' the timer stops.
    ''' </summary>
    Private Sub T_Maj_AutoV_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles T_Maj_AutoV.Tick
        Dim i As Integer


        If TContext1.Colcours <> TContext1.Colfin Then
            If Grid2.Cell(0, TContext1.Colcours).BackColor <> Color.Green Then
                ' The previous cell gets back the colour kept before it was grayed.
                If TContext1.Colcours <> TContext1.ColDeb Then
                    Grid2.Cell(0, TContext1.Colcours - 1).BackColor = TContext1.CouleurPréced
                    Grid2.Cell(0, TContext1.Colcours).SetFocus()
                End If
                TContext1.CouleurPréced = Grid2.Cell(0, TContext1.Colcours).BackColor
                Grid2.Cell(0, TContext1.Colcours).BackColor = Color.Gainsboro

            Else
                TContext1.CouleurPréced = Color.Green
            End If

            TContext1.Colcours = TContext1.Colcours + 1
        Else
            Me.Grid2.AutoRedraw = False
            For i = TContext1.ColDeb To TContext1.Colfin

                If Grid2.Cell(0, i).BackColor <> Color.Green Then Grid2.Cell(0, i).BackColor = Color.Gainsboro

            Next

            Me.Grid2.Refresh()
            Me.Grid2.AutoRedraw = True
            T_Maj_AutoV.Enabled = False
            T_Maj_AutoV.Stop()
        End If
    End Sub

    Private Sub Button11_Click_3(ByVal sender As System.Object, ByVal e As System.EventArgs)
        NouveauProjet()

    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Ouvrir()

    End Sub

    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Enregistrer()

    End Sub


    Private Sub Button24_Click(sender As Object, e As EventArgs)


    End Sub

#Disable Warning BC42105 ' Function ne possède pas de valeur de retour pour toutes les chemins de code
    Private Sub Button14_Click_1(ByVal sender As Object, ByVal e As System.EventArgs)
        Annuler()
        Calcul_AutoVoicingZ()

    End Sub
#Enable Warning BC42105 ' Function ne possède pas de valeur de retour pour toutes les chemins de code
    Private Sub Button15_Click(sender As System.Object, e As System.EventArgs)

        Calcul_AutoVoicingZ()
    End Sub

    Private Sub Button16_Click_2(sender As Object, e As EventArgs)
        Calcul_AutoVoicingZ()

    End Sub
#Disable Warning BC42105 ' Function ne possède pas de valeur de retour pour toutes les chemins de code
    Private Sub Button22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Calcul_AutoVoicingZ()

    End Sub
#Enable Warning BC42105 ' Function ne possède pas de valeur de retour pour toutes les chemins de code
#Disable Warning BC42105 ' Function ne possède pas de valeur de retour pour toutes les chemins de code
#Disable Warning BC42105 ' Function ne possède pas de valeur de retour pour toutes les chemins de code
    Private Sub Button23_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MIDIReset()

    End Sub
#Enable Warning BC42105 ' Function ne possède pas de valeur de retour pour toutes les chemins de code
#Enable Warning BC42105 ' Function ne possède pas de valeur de retour pour toutes les chemins de code
#Disable Warning BC42105 ' Function ne possède pas de valeur de retour pour toutes les chemins de code
    Private Sub Button29_Click(sender As Object, e As EventArgs) Handles Button29.Click
        MIDIReset()

    End Sub
#Enable Warning BC42105 ' Function ne possède pas de valeur de retour pour toutes les chemins de code


    ''' <summary>
    ''' Searches row 1 backward from Terme.Value; with no chord found it returns Terme.Value, not 0.
    ''' </summary>
    Public Function Det_DerEventH() As Integer
        Dim Der_EventAccord As Integer = CInt(Terme.Value)
        Dim s As Integer
        For s = CInt(Terme.Value) To 1 Step -1
            If Trim(Grid2.Cell(1, s).Text) <> "" Then
                Der_EventAccord = s
                Exit For
            End If ' jusqu'au dernier enrg (le Long est indépendant du tempo, contrairement à Terme)
        Next
        Return Der_EventAccord
    End Function
    ''' <summary>
    ''' Same search on row 2 starting at column 60; with no chord found it returns 60.
    ''' </summary>
    Public Function Det_DerEventH2() As Integer
        Dim Der_EventAccord = NbMesuresGrid2
        Dim s As Integer
        For s = NbMesuresGrid2 To 1 Step -1
            If Trim(Grid2.Cell(2, s).Text) <> "" Then
                Der_EventAccord = s
                Exit For
            End If ' jusqu'au dernier enrg (le Long est indépendant du tempo, contrairement à Terme)
        Next
        Return Der_EventAccord
    End Function

#Disable Warning BC42105 ' Function ne possède pas de valeur de retour pour toutes les chemins de code
    Private Sub Transp11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Calcul_AutoVoicingZ()

    End Sub
#Enable Warning BC42105 ' Function ne possède pas de valeur de retour pour toutes les chemins de code
    ''' <summary>
    ''' Returns "#" for the sharp keys of the table, C# to C (entries 0 to 7). F, Bb, Eb, Ab and
    ''' every other key return "b", including an empty string, since Split then gives one empty
    ''' element. Only the first word of Tonalité is compared.
    ''' </summary>
    Public Function TonalitéDsClef(ByVal Tonalité) As String
        Dim i As Integer
        Dim Tonalitéstab(12) As String
        Dim Tons() As String
        Dim A_Une_Valeur As Boolean = False


        Tonalitéstab(0) = "C#"
        Tonalitéstab(1) = "F#"
        Tonalitéstab(2) = "B"
        Tonalitéstab(3) = "E"
        Tonalitéstab(4) = "A"
        Tonalitéstab(5) = "D"
        Tonalitéstab(6) = "G"
        Tonalitéstab(7) = "C"
        Tonalitéstab(8) = "F"
        Tonalitéstab(10) = "Bb"
        Tonalitéstab(11) = "Eb"
        Tonalitéstab(12) = "Ab"

        Tons = Split(Trim(Tonalité))
        For i = 0 To 12
            If Trim(Tons(0)) = Tonalitéstab(i) Then
                A_Une_Valeur = True
                Exit For
            End If
        Next
        If A_Une_Valeur Then

            TonalitéDsClef = "#"
            If i >= 8 Then
                TonalitéDsClef = "b" ' Trad Fa en Fa à cause de Fa Oblique
            End If
        Else
            TonalitéDsClef = "b"

        End If
        Return TonalitéDsClef


    End Function


    
End Class
