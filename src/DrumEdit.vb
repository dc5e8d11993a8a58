Imports FlexCell

' Editeur de batterie (canal 10) : la fenêtre F2 montre les accords et marqueurs de Grid2.
' Sa grille (Grid1) : ligne 0 les mesures, ligne 1 les marqueurs, ligne 2 les accords, puis une
' ligne par instrument ; une colonne par pas (double croche), PNbMesures mesures de PMétrique.
' Un clic sur un pas le marque "x" ou l'efface ; chaque clic garde d'abord la grille pour
' Restit_ClipAnnuler (Edition > Annuler quand PGridOrigine = "Grid1").
Public Class DrumEdit

    Public F2 As New Form
    Public PGridOrigine As String = ""
    Public PLangue As String = "fr"
    Public PListAcc As String = ""
    Public PListMarq As String = ""
    Public PMétrique As String = "4/4"
    Public PNbMesures As Integer = 60
    Public PnbRépétitionMax As Integer = 16
    ' Canal MIDI des coups (1 à 16), lu par MainArp.CalculArp.
    Public ReadOnly Canal As Integer

    Private Grid1 As Grid
    Private ClipAnnuler(,) As String
    Private Const LigneInstr As Integer = 3
    Private ReadOnly NomsFr() As String = {"Grosse caisse", "Caisse claire", "Charley fermé", "Charley ouvert", "Tom basse", "Tom médium", "Crash", "Ride", "Claps"}
    Private ReadOnly NomsEn() As String = {"Kick", "Snare", "Closed hi-hat", "Open hi-hat", "Low tom", "Mid tom", "Crash", "Ride", "Claps"}
    ' Note General MIDI de chaque instrument, ligne pour ligne.
    Public ReadOnly NotesBatterie() As Integer = {36, 38, 42, 46, 45, 47, 49, 51, 39}

    Public Sub New(ByVal Canal As Integer)
        Me.Canal = Canal
    End Sub

    ' Pas marqué d'un instrument (Ligne 1 = premier instrument) à la mesure, au temps et au pas
    ' du temps donnés ; Copie = True lit la copie gardée pour l'annulation.
    Default Public ReadOnly Property Cellule(ByVal Copie As Boolean, ByVal Ligne As Integer, ByVal Mesure As Integer, ByVal Temps As Integer, ByVal Pas As Integer) As String
        Get
            Dim Col As Integer = (Mesure - 1) * PasParMesure() + (Temps - 1) * 4 + Pas
            If Copie Then
                If ClipAnnuler Is Nothing Then Return ""
                Return ClipAnnuler(LigneInstr + Ligne - 1, Col)
            End If
            Return Grid1.Cell(LigneInstr + Ligne - 1, Col).Text
        End Get
    End Property

    Public Function PasParMesure() As Integer
        ' 4/4 : 16 doubles croches, 3/4 : 12, 6/8 : 12.
        Dim Sép() As String = PMétrique.Split("/"c)
        Return 16 * CInt(Sép(0)) \ CInt(Sép(1))
    End Function

    Public Sub Construction_F2()
        Dim i As Integer
        Dim Noms() As String = If(PLangue = "fr", NomsFr, NomsEn)
        If Grid1 IsNot Nothing Then
            F2.Controls.Remove(Grid1)
            RemoveHandler Grid1.MouseDown, AddressOf Grid1_MouseDown
        End If
        Grid1 = New Grid
        Grid1.AutoRedraw = False
        Grid1.Rows = LigneInstr + Noms.Length
        Grid1.Cols = PNbMesures * PasParMesure() + 1
        Grid1.Column(0).Width = 110
        For i = 1 To Grid1.Cols - 1
            Grid1.Column(i).Width = 18
            If (i - 1) Mod PasParMesure() = 0 Then
                ' Le premier pas de chaque mesure est assez large pour son accord et son marqueur.
                Grid1.Column(i).Width = 44
                Grid1.Cell(0, i).Text = Convert.ToString((i - 1) \ PasParMesure() + 1)
            End If
        Next
        Grid1.Cell(1, 0).Text = If(PLangue = "fr", "Marqueurs", "Markers")
        Grid1.Cell(2, 0).Text = If(PLangue = "fr", "Accords", "Chords")
        For i = 0 To Noms.Length - 1
            Grid1.Cell(LigneInstr + i, 0).Text = Noms(i)
        Next
        Grid1.Range(0, 0, Grid1.Rows - 1, Grid1.Cols - 1).Locked = True
        Grid1.ScrollBars = ScrollBarsEnum.Horizontal
        Grid1.BackColor = Color.White
        Grid1.Dock = DockStyle.Fill
        F2.Controls.Add(Grid1)
        AddHandler Grid1.MouseDown, AddressOf Grid1_MouseDown
        F2_Refresh()
        Grid1.AutoRedraw = True
    End Sub

    Public Sub F2_Refresh()
        If Grid1 Is Nothing Then Exit Sub
        Dim Acc As Dictionary(Of Integer, String) = ListeParMesure(PListAcc)
        Dim Marq As Dictionary(Of Integer, String) = ListeParMesure(PListMarq)
        Grid1.AutoRedraw = False
        For m As Integer = 1 To PNbMesures
            Dim Col As Integer = (m - 1) * PasParMesure() + 1
            Grid1.Cell(1, Col).Text = If(Marq.ContainsKey(m), Marq(m), "")
            Grid1.Cell(2, Col).Text = If(Acc.ContainsKey(m), Acc(m), "")
            Grid1.Cell(2, Col).BackColor = If(Acc.ContainsKey(m), Color.Khaki, Color.White)
        Next
        Grid1.AutoRedraw = True
    End Sub

    Public Sub FocusSurA()
        ' Retour sur le premier pas du premier instrument.
        If Grid1 Is Nothing Then Exit Sub
        Grid1.LeftCol = 1
        Grid1.Cell(LigneInstr, 1).SetFocus()
    End Sub

    Public Sub Refresh_Drums_Init()
        ' Nouveau projet : pas effacés, plus d'annulation.
        If Grid1 Is Nothing Then Exit Sub
        Grid1.Range(LigneInstr, 1, Grid1.Rows - 1, Grid1.Cols - 1).ClearText()
        Grid1.Range(LigneInstr, 1, Grid1.Rows - 1, Grid1.Cols - 1).BackColor = Color.White
        ClipAnnuler = Nothing
        PGridOrigine = ""
        F2_Refresh()
    End Sub

    Public Sub Restit_ClipAnnuler()
        If ClipAnnuler Is Nothing Then Exit Sub
        Grid1.AutoRedraw = False
        For r As Integer = LigneInstr To Grid1.Rows - 1
            For c As Integer = 1 To Grid1.Cols - 1
                Grid1.Cell(r, c).Text = ClipAnnuler(r, c)
                Grid1.Cell(r, c).BackColor = If(ClipAnnuler(r, c) = "x", Couleur_Notes, Color.White)
            Next
        Next
        Grid1.AutoRedraw = True
        ClipAnnuler = Nothing
    End Sub

    ' Ligne "Drums" du fichier projet : "Drums,instrument;colonne,…" pour chaque pas marqué
    ' (instrument 1 = première ligne d'instrument).
    Public Sub Charger_Coups(ByVal Ligne As String)
        Dim Champs() As String = Ligne.Split(","c)
        For i As Integer = 1 To UBound(Champs)
            Dim v() As String = Champs(i).Split(";"c)
            Grid1.Cell(LigneInstr + CInt(v(0)) - 1, CInt(v(1))).Text = "x"
            Grid1.Cell(LigneInstr + CInt(v(0)) - 1, CInt(v(1))).BackColor = Couleur_Notes
        Next
    End Sub

    Public Function Det_LigneCoups() As String
        Dim Ligne As String = "Drums"
        For r As Integer = LigneInstr To Grid1.Rows - 1
            For c As Integer = 1 To Grid1.Cols - 1
                If Grid1.Cell(r, c).Text = "x" Then Ligne = Ligne & "," & (r - LigneInstr + 1) & ";" & c
            Next
        Next
        Return Ligne
    End Function

    Private Sub Grid1_MouseDown(sender As Object, e As MouseEventArgs)
        Dim r As Integer = Grid1.MouseRow
        Dim c As Integer = Grid1.MouseCol
        If e.Button <> MouseButtons.Left Or r < LigneInstr Or c < 1 Then Exit Sub
        ReDim ClipAnnuler(Grid1.Rows - 1, Grid1.Cols - 1)
        For i As Integer = LigneInstr To Grid1.Rows - 1
            For j As Integer = 1 To Grid1.Cols - 1
                ClipAnnuler(i, j) = Grid1.Cell(i, j).Text
            Next
        Next
        PGridOrigine = "Grid1"
        If Grid1.Cell(r, c).Text = "x" Then
            Grid1.Cell(r, c).Text = ""
            Grid1.Cell(r, c).BackColor = Color.White
        Else
            Grid1.Cell(r, c).Text = "x"
            Grid1.Cell(r, c).BackColor = Couleur_Notes
        End If
    End Sub

End Class
