' Piano roll et chord roll : la fenêtre F1 montre les mesures, les calques accords / gammes / marqueurs et les notes.
Public Enum OrigPianoCourbe
    Piano
    Courbe
End Enum

' Lecture des listes que Form1 donne aux éditeurs (Det_ListAcc, Det_ListGam, Det_ListMarq, Det_ListTon) :
' éléments "colonne.1.1,texte" séparés par ";", la colonne de Grid2 étant la mesure.
Public Module ListesEditeurs

    ''' <summary>
    ''' Returns measure number to text, for example "3.1.1,C m;5.1.1,G 7" gives {3: "C m", 5: "G
    ''' 7"}. A Nothing list gives an empty dictionary, and elements with no comma or only blank text
    ''' after it are skipped.
    ''' </summary>
    Public Function ListeParMesure(ByVal Liste As String) As Dictionary(Of Integer, String)
        Dim Résultat As New Dictionary(Of Integer, String)
        If Liste Is Nothing Then Return Résultat
        For Each Elément As String In Liste.Split(";"c)
            Dim Champs() As String = Elément.Split(New Char() {","c}, 2)
            If UBound(Champs) = 1 AndAlso Trim(Champs(1)) <> "" Then
                ' Val reads the leading number of the part before the first ".", so "12.1.1" gives
                ' measure 12 and a non-numeric column gives 0; a later element for the same
                ' measure overwrites an earlier one.
                Résultat(CInt(Val(Split(Trim(Champs(0)), ".")(0)))) = Trim(Champs(1))
            End If
        Next
        Return Résultat
    End Function

End Module

Public Class PianoRoll

    Public Structure P_OrigPianoR
        Public Orig1 As OrigPianoCourbe
    End Structure

    ' Une note : hauteur MIDI, début et durée en doubles croches (16 par mesure, mesure 1 au pas 0), vélocité.
    Public Structure NotesCCC
        Public Hauteur As Integer
        Public Début As Integer
        Public Durée As Integer
        Public Vélo As Integer
        Public Sub New(ByVal Hauteur As Integer, ByVal Début As Integer, ByVal Durée As Integer, ByVal Vélo As Integer)
            Me.Hauteur = Hauteur
            Me.Début = Début
            Me.Durée = Durée
            Me.Vélo = Vélo
        End Sub
    End Structure

    Public F1 As New Form
    ' Les notes du roll ; ListCCC est le tampon couper / copier / coller, que TabControl4_Selected
    ' passe du roll quitté au roll choisi.
    Public ListNotes As New List(Of NotesCCC)
    Public ListCCC As New List(Of NotesCCC)
    ''' <summary>
    ''' Reset to Piano by the constructor, Init_ControlSys and every SauvAnnulation.
    ''' </summary>
    Public Orig_PianoR As P_OrigPianoR
    Public flagAssist2_Z As Boolean
    Public PListAcc As String = ""
    Public PListGam As String = ""
    Public PListMarq As String = ""
    Public PListTon As String = ""

    ''' <summary>
    ''' Steps per measure, so measure m begins at step (m - 1) * 16.
    ''' </summary>
    Private Const PasMesure As Integer = 16
    ''' <summary>
    ''' Scroll range and layer computation both stop at measure 60.
    ''' </summary>
    Private Const NbMesures As Integer = 60
    ''' <summary>
    ''' Pixels per step, so one measure is 128 pixels wide.
    ''' </summary>
    Private Const LargPas As Integer = 8
    Private Const HautLigne As Integer = 10
    ''' <summary>
    ''' Left margin. The keyboard takes its first 50 pixels and the octave labels start at pixel 50.
    ''' </summary>
    Private Const Gauche As Integer = 70
    Private Const HautBande As Integer = 15
    ''' <summary>
    ''' Five bands of 15 pixels: the measure numbers, then markers, chords, scales and keys.
    ''' </summary>
    Private Const Entête As Integer = 5 * HautBande
    ''' <summary>
    ''' Row 43 is pitch 127 - 43 = 84, which Toile_Paint labels "C6" (84 \ 12 - 1 = 6).
    ''' </summary>
    Private Const TopRowDéfaut As Integer = 127 - 84 ' do 6 en haut

    Private ReadOnly Toile As New PanneauDessin
    Private ReadOnly DéfilH As New HScrollBar
    Private ReadOnly DéfilV As New VScrollBar
    Private ReadOnly MenuCalqueAcc As New ToolStripMenuItem
    Private ReadOnly MenuCalqueGam As New ToolStripMenuItem
    Private ReadOnly MenuMagnétisme As New List(Of ToolStripMenuItem)
    ''' <summary>
    ''' Snap size in steps, one of 1, 2, 4 or 16.
    ''' </summary>
    Private Magnétisme As Integer = 1
    ''' <summary>
    ''' Measure (1 to 60) to the pitch classes lit in that measure's rows.
    ''' </summary>
    Private CalqueAcc As New Dictionary(Of Integer, List(Of Integer))
    Private CalqueGam As New Dictionary(Of Integer, List(Of Integer))
    ''' <summary>
    ''' One-level undo copy of ListNotes, or Nothing when there is nothing to undo.
    ''' </summary>
    Private Annulation As List(Of NotesCCC)
    ''' <summary>
    ''' Index in ListNotes of the note being stretched by a drag, or -1 when no drag is in progress.
    ''' </summary>
    Private NoteEnCours As Integer = -1
    Private ReadOnly SaisieNotes As Boolean
    Private _StartMeasure As Integer = 1
    Private _TopRow As Integer = TopRowDéfaut

    ' SaisieNotes = False pour un chord roll : il montre les calques sans notes à saisir.
    Public Sub New(ByVal Titre As String, Optional ByVal SaisieNotes As Boolean = True)
        Me.SaisieNotes = SaisieNotes
        Dim Menu As New MenuStrip
        Dim MenuCalques As New ToolStripMenuItem(If(LangueIHM = "fr", "Calques", "Layers"))
        Dim MenuGrille As New ToolStripMenuItem(If(LangueIHM = "fr", "Magnétisme", "Snap"))
        MenuCalqueAcc.Text = If(LangueIHM = "fr", "Accords", "Chords")
        MenuCalqueGam.Text = If(LangueIHM = "fr", "Gammes", "Scales")
        MenuCalqueAcc.CheckOnClick = True
        MenuCalqueGam.CheckOnClick = True
        AddHandler MenuCalqueAcc.CheckedChanged, Sub() Toile.Invalidate()
        AddHandler MenuCalqueGam.CheckedChanged, Sub() Toile.Invalidate()
        MenuCalques.DropDownItems.Add(MenuCalqueAcc)
        MenuCalques.DropDownItems.Add(MenuCalqueGam)
        ' Snap values in steps: a sixteenth is one step, an eighth is two, a quarter is four and a
        ' whole measure is 16.
        Dim Pas() As Integer = {1, 2, 4, 16}
        Dim NomsPas() As String = {"1/16", "1/8", "1/4", "1"}
        For i As Integer = 0 To 3
            Dim Item As New ToolStripMenuItem(NomsPas(i))
            Item.Tag = Pas(i)
            ' Each item carries its step count in Tag and the handler reads it back from the
            ' sender, so the lambda does not depend on the loop variable.
            AddHandler Item.Click, Sub(s As Object, e As EventArgs) ChoixMagnétisme(CInt(CType(s, ToolStripMenuItem).Tag))
            MenuMagnétisme.Add(Item)
            MenuGrille.DropDownItems.Add(Item)
        Next
        Menu.Items.Add(MenuCalques)
        Menu.Items.Add(MenuGrille)

        F1.Text = Titre
        F1.Size = New Size(1000, 600)
        F1.ShowInTaskbar = False
        DéfilH.Dock = DockStyle.Bottom
        DéfilH.Minimum = 1
        DéfilH.Maximum = NbMesures
        ' With LargeChange 1 the bar can reach its Maximum, so measure 60 can be scrolled to.
        DéfilH.LargeChange = 1
        DéfilV.Dock = DockStyle.Right
        DéfilV.Minimum = 0
        DéfilV.Maximum = 127
        DéfilV.LargeChange = 1
        Toile.Dock = DockStyle.Fill
        ' The Fill canvas is added before the bars and the menu, so it takes only the space they
        ' leave after docking.
        F1.Controls.Add(Toile)
        F1.Controls.Add(DéfilV)
        F1.Controls.Add(DéfilH)
        F1.Controls.Add(Menu)
        F1.MainMenuStrip = Menu
        ' Scrolling goes through the properties, which clamp the value and redraw.
        AddHandler DéfilH.ValueChanged, Sub() PStartMeasure = DéfilH.Value
        AddHandler DéfilV.ValueChanged, Sub() PTopRow = DéfilV.Value
        AddHandler Toile.Paint, AddressOf Toile_Paint
        AddHandler Toile.MouseDown, AddressOf Toile_MouseDown
        AddHandler Toile.MouseMove, AddressOf Toile_MouseMove
        ' Releasing the button ends any drag, so later moves no longer stretch a note.
        AddHandler Toile.MouseUp, Sub() NoteEnCours = -1

        Orig_PianoR.Orig1 = OrigPianoCourbe.Piano
        Nouv_CalquesMIDI()
        Nouv_GridAssist1()
        ' Pushes the initial measure 1 and row 43 into the scroll bars.
        Graphique_Position()
    End Sub

    ' Première mesure montrée.
    Public Property PStartMeasure As Integer
        Get
            Return _StartMeasure
        End Get
        Set(value As Integer)
            ' Clamped to 1 to 60. The bar is written back only when it differs, so its
            ' ValueChanged does not loop back into this setter.
            _StartMeasure = Math.Max(1, Math.Min(NbMesures, value))
            If DéfilH.Value <> _StartMeasure Then DéfilH.Value = _StartMeasure
            Toile.Invalidate()
        End Set
    End Property

    ' Première ligne montrée ; la ligne 0 est la note MIDI 127.
    Public Property PTopRow As Integer
        Get
            Return _TopRow
        End Get
        Set(value As Integer)
            ' Clamped to 0 to 127. At 127 the top row is pitch 0 and nothing lies below it.
            _TopRow = Math.Max(0, Math.Min(127, value))
            If DéfilV.Value <> _TopRow Then DéfilV.Value = _TopRow
            Toile.Invalidate()
        End Set
    End Property

    Public Sub F1_Refresh()
        Toile.Invalidate()
    End Sub

    ' Calques MIDI : classes de hauteur des notes de l'accord et de la gamme de chaque mesure,
    ' chaque accord / gamme valant jusqu'au suivant.
    Public Sub Maj_CalquesMIDI()
        ' Painting uses these cached layers for the row colours but reads the band texts straight
        ' from the lists, so row colours follow a list change only after this call.
        CalqueAcc = Calque(PListAcc, True)
        CalqueGam = Calque(PListGam, False)
        Toile.Invalidate()
    End Sub

    ''' <summary>
    ''' A measure with no name in the list keeps the previous measure's list, which is the same List
    ''' object. With chords at 1 and 5, measures 1 to 4 get the first chord and 5 to 60 the second.
    ''' Measures before the first entry get an empty list, and names outside 1 to 60 are ignored.
    ''' </summary>
    Private Function Calque(ByVal Liste As String, ByVal Accords As Boolean) As Dictionary(Of Integer, List(Of Integer))
        Dim Résultat As New Dictionary(Of Integer, List(Of Integer))
        Dim Noms As Dictionary(Of Integer, String) = ListeParMesure(Liste)
        Dim Cours As New List(Of Integer)
        For m As Integer = 1 To NbMesures
            If Noms.ContainsKey(m) Then
                Cours = New List(Of Integer)
                Try
                    Dim Notes As String = If(Accords, Det_NotesAccord(Noms(m)), Det_NotesGammes(Noms(m)))
                    For Each n As String In Notes.Split(New Char() {"-"c, " "c}, StringSplitOptions.RemoveEmptyEntries)
                        Dim Classe As Integer = ClasseNote(n)
                        If Classe >= 0 Then Cours.Add(Classe)
                    Next
                Catch
                End Try
            End If
            Résultat(m) = Cours
        Next
        Return Résultat
    End Function

    Private Function ClasseNote(ByVal Nom As String) As Integer
        ' Removes trailing octave digits and "-" before the lookup, so "C#4" and "c#" match the
        ' same way.
        Nom = LCase(Trim(Nom)).TrimEnd("0"c, "1"c, "2"c, "3"c, "4"c, "5"c, "6"c, "7"c, "8"c, "9"c, "-"c)
        Dim i As Integer = Array.IndexOf(TabNotesD, Nom)
        ' Returns the index in TabNotesD, else in TabNotesB, else -1. Toile_Paint compares this
        ' index with Hauteur Mod 12.
        If i < 0 Then i = Array.IndexOf(TabNotesB, Nom)
        Return i
    End Function

    Public Sub Nouv_CalquesMIDI()
        ' Checking the items raises their CheckedChanged handlers, which redraw.
        MenuCalqueAcc.Checked = True
        MenuCalqueGam.Checked = True
        CalqueAcc.Clear()
        CalqueGam.Clear()
        Toile.Invalidate()
    End Sub

    Public Sub Clear_Notes()
        ListNotes.Clear()
        ' Clearing also drops the undo copy, so a clear cannot be undone.
        Annulation = Nothing
        Toile.Invalidate()
    End Sub

    Public Sub Clear_AllLayers()
        PListAcc = ""
        PListGam = ""
        PListMarq = ""
        PListTon = ""
        Clear_graphique2()
    End Sub

    ' Courbe de vélocité des notes : remise à la valeur de départ.
    Public Sub Clear_Courbes()
        For i As Integer = 0 To ListNotes.Count - 1
            ' Velocity 100 matches the velocity of notes placed with the mouse. No undo copy is
            ' taken and no redraw is requested.
            ListNotes(i) = New NotesCCC(ListNotes(i).Hauteur, ListNotes(i).Début, ListNotes(i).Durée, 100)
        Next
    End Sub

    Public Sub Clear_graphique2()
        CalqueAcc.Clear()
        CalqueGam.Clear()
        Toile.Invalidate()
    End Sub

    ' Barres de défilement ramenées au début.
    Public Sub Init_BarrOut()
        ' Goes through the properties so the bars follow.
        PStartMeasure = 1
        PTopRow = TopRowDéfaut
    End Sub

    Public Sub Init_ControlSys()
        flagAssist2_Z = False
        Orig_PianoR.Orig1 = OrigPianoCourbe.Piano
        Annulation = Nothing
        NoteEnCours = -1
    End Sub

    ' Grille d'aide à la saisie : magnétisme à la double croche.
    Public Sub Nouv_GridAssist1()
        ChoixMagnétisme(1)
    End Sub

    Private Sub ChoixMagnétisme(ByVal Pas As Integer)
        Magnétisme = Pas
        For Each Item In MenuMagnétisme
            ' Only the item whose Tag equals Pas gets the check mark.
            Item.Checked = (CInt(Item.Tag) = Pas)
        Next
    End Sub

    Public Sub Graphique_Position()
        ' Both values were clamped by the setters, so they lie within the bar ranges. Setting them
        ' raises ValueChanged, which goes back through the properties.
        DéfilH.Value = _StartMeasure
        DéfilV.Value = _TopRow
        Toile.Invalidate()
    End Sub

    ''' <summary>
    ''' Restores the copy and then forgets it, so a second call does nothing until another edit
    ''' saves a new copy.
    ''' </summary>
    Public Sub AnnulerData2()
        If Annulation Is Nothing Then Exit Sub
        ListNotes.Clear()
        ListNotes.AddRange(Annulation)
        Annulation = Nothing
        Toile.Invalidate()
    End Sub

    Private Sub SauvAnnulation()
        ' NotesCCC is a structure, so this list holds its own copies of the notes and later edits
        ' to ListNotes leave it unchanged.
        Annulation = New List(Of NotesCCC)(ListNotes)
        Orig_PianoR.Orig1 = OrigPianoCourbe.Piano
    End Sub

    ' Ligne "Notes" du fichier projet : "Notes,hauteur;début;durée;vélocité,…".
    Public Sub Charger_Notes(ByVal Ligne As String)
        Dim Champs() As String = Ligne.Split(","c)
        ListNotes.Clear()
        ' Starts at field 1 to skip the "Notes" label. For example, "Notes,60;0;4;100,64;16;2;90"
        ' loads two notes; fields with fewer than four parts are skipped, and a non-numeric part
        ' makes CInt throw.
        For i As Integer = 1 To UBound(Champs)
            Dim v() As String = Champs(i).Split(";"c)
            If UBound(v) >= 3 Then
                ListNotes.Add(New NotesCCC(CInt(v(0)), CInt(v(1)), CInt(v(2)), CInt(v(3))))
            End If
        Next
        Toile.Invalidate()
    End Sub

    Public Function Det_LigneNotes() As String
        ' With no notes, the line is just "Notes", which Charger_Notes reads back as an empty
        ' list.
        Dim Ligne As String = "Notes"
        For Each n As NotesCCC In ListNotes
            Ligne = Ligne & "," & n.Hauteur & ";" & n.Début & ";" & n.Durée & ";" & n.Vélo
        Next
        Return Ligne
    End Function

    Public Sub AddMarq(ByVal Nom As String, ByVal Position As String)
        Dim Marq As Dictionary(Of Integer, String) = ListeParMesure(PListMarq)
        ' Only the measure part of Position counts, so "5.3.2" and "5.1.1" set the same marker. An
        ' existing marker at that measure is replaced.
        Marq(CInt(Split(Position, ".")(0))) = Nom
        PListMarq = EcrireListe(Marq)
        Toile.Invalidate()
    End Sub

    Public Sub DeleteMarq(ByVal Position As String)
        Dim Marq As Dictionary(Of Integer, String) = ListeParMesure(PListMarq)
        Marq.Remove(CInt(Split(Position, ".")(0)))
        PListMarq = EcrireListe(Marq)
        Toile.Invalidate()
    End Sub

    Private Function EcrireListe(ByVal Liste As Dictionary(Of Integer, String)) As String
        Dim Eléments As New List(Of String)
        ' Sorted by measure and rewritten as "m.1.1,name": {7: "Fin", 2: "A"} gives
        ' "2.1.1,A;7.1.1,Fin", and an empty dictionary gives "".
        For Each m As Integer In Liste.Keys.OrderBy(Function(k) k)
            Eléments.Add(m & ".1.1," & Liste(m))
        Next
        Return String.Join(";", Eléments)
    End Function

    ' Les notes des mesures Col1 à Col2 doivent rester dans 0..127 une fois transposées.
    Public Function Pré_VérifTransp(ByVal Col1 As Integer, ByVal Col2 As Integer, ByVal Valeur As Integer) As Boolean
        For Each n As NotesCCC In ListNotes
            ' A note belongs to the measure of its start only: start 35 is measure 35 \ 16 + 1 =
            ' 3, even if the note lasts into measure 4.
            Dim m As Integer = n.Début \ PasMesure + 1
            If m >= Col1 And m <= Col2 And (n.Hauteur + Valeur < 0 Or n.Hauteur + Valeur > 127) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Pitches are not clamped here. Pré_VérifTransp with the same arguments tells beforehand
    ''' whether any pitch would leave 0 to 127.
    ''' </summary>
    Public Sub ActionTransposer(ByVal Col1 As Integer, ByVal Col2 As Integer, ByVal Valeur As Integer)
        SauvAnnulation()
        For i As Integer = 0 To ListNotes.Count - 1
            Dim n As NotesCCC = ListNotes(i)
            Dim m As Integer = n.Début \ PasMesure + 1
            If m >= Col1 And m <= Col2 Then
                ListNotes(i) = New NotesCCC(n.Hauteur + Valeur, n.Début, n.Durée, n.Vélo)
            End If
        Next
        Toile.Invalidate()
    End Sub

    ' Souris : un clic sur une note l'efface ; ailleurs il pose une note (au magnétisme), que le
    ' glisser allonge.
    Private Sub Toile_MouseDown(sender As Object, e As MouseEventArgs)
        ' A chord roll, a button other than the left one, and clicks in the keyboard margin or the
        ' bands are all ignored.
        If Not SaisieNotes Or e.Button <> MouseButtons.Left Or e.X < Gauche Or e.Y < Entête Then Exit Sub
        ' Step under the pointer. For example, measure 3 shown first and X = 170 give (3 - 1) * 16
        ' + 100 \ 8 = 44.
        Dim Pas As Integer = (_StartMeasure - 1) * PasMesure + (e.X - Gauche) \ LargPas
        ' Row under the pointer counted from the top row. Y = 110 is row 3, and with row 43 at the
        ' top the pitch is 127 - 46 = 81.
        Dim Hauteur As Integer = 127 - (_TopRow + (e.Y - Entête) \ HautLigne)
        If Hauteur < 0 Then Exit Sub
        ' The copy is taken before both erasing and adding. Undoing a drawn note therefore removes
        ' it whole, including its drag.
        SauvAnnulation()
        For i As Integer = 0 To ListNotes.Count - 1
            ' Only the first note at this pitch that covers the step is removed, and the click
            ' then adds nothing.
            If ListNotes(i).Hauteur = Hauteur And Pas >= ListNotes(i).Début And Pas < ListNotes(i).Début + ListNotes(i).Durée Then
                ListNotes.RemoveAt(i)
                Toile.Invalidate()
                Exit Sub
            End If
        Next
        ' The start is snapped down and the length is one snap unit. With step 13 and snap 4, the
        ' note starts at 12 and lasts 4.
        ListNotes.Add(New NotesCCC(Hauteur, Pas - Pas Mod Magnétisme, Magnétisme, 100))
        NoteEnCours = ListNotes.Count - 1
        Toile.Invalidate()
    End Sub

    Private Sub Toile_MouseMove(sender As Object, e As MouseEventArgs)
        If NoteEnCours < 0 Or e.Button <> MouseButtons.Left Then Exit Sub
        ' A pointer inside the left margin counts as the first visible step.
        Dim Pas As Integer = (_StartMeasure - 1) * PasMesure + Math.Max(0, e.X - Gauche) \ LargPas
        Dim n As NotesCCC = ListNotes(NoteEnCours)
        ' The length is snapped up so the note covers the pointer's step, and it is never shorter
        ' than one unit. With start 12, snap 4 and step 21: (9 \ 4 + 1) * 4 = 12, so the note
        ' spans steps 12 to 23. A pointer left of the start gives one unit.
        Dim Durée As Integer = Math.Max(Magnétisme, ((Pas - n.Début) \ Magnétisme + 1) * Magnétisme)
        If Durée <> n.Durée Then
            ListNotes(NoteEnCours) = New NotesCCC(n.Hauteur, n.Début, Durée, n.Vélo)
            Toile.Invalidate()
        End If
    End Sub

    Private Sub Toile_Paint(sender As Object, e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        Dim Police As New Font("Verdana", 7)
        ' The "+ 1" covers a partly visible last row; the line below does the same for a partly
        ' visible last measure.
        Dim NbLignes As Integer = (Toile.Height - Entête) \ HautLigne + 1
        Dim NbVues As Integer = (Toile.Width - Gauche) \ (PasMesure * LargPas) + 1
        ' Band 0 holds the measure numbers and has no list; the band loop starts at 1, so the
        ' Nothing entry is never read.
        Dim Bandes As Dictionary(Of Integer, String)() = {Nothing, ListeParMesure(PListMarq), ListeParMesure(PListAcc), ListeParMesure(PListGam), ListeParMesure(PListTon)}
        Dim Titres() As String = {"", If(LangueIHM = "fr", "Marqueurs", "Markers"), If(LangueIHM = "fr", "Accords", "Chords"), If(LangueIHM = "fr", "Gammes", "Scales"), If(LangueIHM = "fr", "Tons", "Keys")}
        Dim Noms() As String = {"C", "C#", "D", "D#", "E", "F", "F#", "G", "G#", "A", "A#", "B"}

        ' Lignes des notes, touches noires grisées et calques accords / gammes.
        For r As Integer = 0 To NbLignes
            Dim Hauteur As Integer = 127 - (_TopRow + r)
            If Hauteur < 0 Then Exit For
            Dim y As Integer = Entête + r * HautLigne
            Dim Noire As Boolean = Noms(Hauteur Mod 12).EndsWith("#")
            g.FillRectangle(If(Noire, Brushes.Black, Brushes.White), 0, y, Gauche - 20, HautLigne)
            ' Labels each C with its octave: pitch 60 gives "C4".
            If Hauteur Mod 12 = 0 Then g.DrawString("C" & (Hauteur \ 12 - 1), Police, Brushes.Black, Gauche - 20, y)
            For k As Integer = 0 To NbVues
                Dim m As Integer = _StartMeasure + k
                Dim x As Integer = Gauche + k * PasMesure * LargPas
                Dim Fond As Brush = If(Noire, Brushes.WhiteSmoke, Brushes.White)
                If MenuCalqueGam.Checked AndAlso CalqueGam.ContainsKey(m) AndAlso CalqueGam(m).Contains(Hauteur Mod 12) Then Fond = Brushes.AliceBlue
                ' Checked after the scale, so the chord colour wins on rows that belong to both.
                If MenuCalqueAcc.Checked AndAlso CalqueAcc.ContainsKey(m) AndAlso CalqueAcc(m).Contains(Hauteur Mod 12) Then Fond = Brushes.LemonChiffon
                g.FillRectangle(Fond, x, y, PasMesure * LargPas, HautLigne)
            Next
            g.DrawLine(Pens.Gainsboro, Gauche, y, Toile.Width, y)
        Next

        ' Mesures et temps, bandes marqueurs / accords / gammes / tons.
        For k As Integer = 0 To NbVues
            Dim m As Integer = _StartMeasure + k
            Dim x As Integer = Gauche + k * PasMesure * LargPas
            For t As Integer = 1 To 3
                ' One line per beat, every four steps, which is 32 pixels.
                g.DrawLine(Pens.Gainsboro, x + t * 4 * LargPas, Entête, x + t * 4 * LargPas, Toile.Height)
            Next
            g.DrawLine(Pens.Gray, x, 0, x, Toile.Height)
            g.DrawString(Convert.ToString(m), Police, Brushes.Gray, x + 2, 1)
            For b As Integer = 1 To 4
                If Bandes(b).ContainsKey(m) Then g.DrawString(Bandes(b)(m), Police, If(b = 1, Brushes.DarkRed, Brushes.Black), x + 2, b * HautBande + 1)
            Next
        Next
        For b As Integer = 0 To 4
            g.DrawString(Titres(b), Police, Brushes.DimGray, 1, b * HautBande + 1)
            g.DrawLine(Pens.Silver, 0, (b + 1) * HautBande, Toile.Width, (b + 1) * HautBande)
        Next

        ' Notes.
        Dim Couleur As New SolidBrush(Couleur_Notes)
        For Each n As NotesCCC In ListNotes
            ' Note position relative to the first shown measure. Start 40 with measure 3 shown
            ' first gives x = 70 + (40 - 32) * 8 = 134.
            Dim x As Integer = Gauche + (n.Début - (_StartMeasure - 1) * PasMesure) * LargPas
            Dim y As Integer = Entête + (127 - n.Hauteur - _TopRow) * HautLigne
            ' Skips notes above the top row or ending left of the margin. Notes below or to the
            ' right are still drawn, and the drawing surface clips them.
            If y < Entête Or x + n.Durée * LargPas < Gauche Then Continue For
            ' The left edge is clipped to the margin and the width is measured from that clipped
            ' edge. The "- 1" leaves a gap between notes that touch.
            g.FillRectangle(Couleur, Math.Max(Gauche, x), y + 1, x + n.Durée * LargPas - Math.Max(Gauche, x) - 1, HautLigne - 2)
            g.DrawRectangle(Pens.Black, Math.Max(Gauche, x), y + 1, x + n.Durée * LargPas - Math.Max(Gauche, x) - 1, HautLigne - 2)
        Next
        ' The brush and the font are created on each paint and disposed here.
        Couleur.Dispose()
        Police.Dispose()
    End Sub

End Class
