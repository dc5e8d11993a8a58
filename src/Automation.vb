' Onglet Automation : courbes de contrôleurs sur les mesures de Grid2.
' Sept courbes ; TabCourbes(i) choisit le contrôleur de la courbe i (index 0 : aucun), que le
' jeu envoie sur la piste i + 1, montrée dans sa bande.
' Un clic dans la bande d'une courbe fixe sa valeur (0 à 127, selon la hauteur) pour la mesure
' cliquée. L'en-tête montre les mesures avec leurs marqueurs et leurs accords (PListMarq, PListAcc).
Public Class Automation
    Inherits Panel

    Public Const NbCourbes As Integer = 7
    Public TabCourbes As New List(Of ComboBox)
    Public PListAcc As String = ""
    Public PListMarq As String = ""

    ' Valeur de chaque courbe par mesure, lue par MainArp.CalculArp.
    Public ReadOnly Courbes As New List(Of SortedDictionary(Of Integer, Integer))
    Private ReadOnly Toile As New PanneauDessin
    Private ReadOnly Défil As New HScrollBar
    Private Const LargMesure As Integer = 48
    Private Const HautBande As Integer = 30
    Private Const HautEntête As Integer = 36
    Private Const LargGauche As Integer = 110

    Public Sub New()
        Me.BackColor = Color.White
        Défil.Dock = DockStyle.Bottom
        Défil.Minimum = 1
        Défil.Maximum = 60
        Défil.LargeChange = 1
        Toile.Dock = DockStyle.Fill
        Me.Controls.Add(Toile)
        Me.Controls.Add(Défil)
        AddHandler Défil.ValueChanged, Sub() Toile.Invalidate()
        AddHandler Toile.Paint, AddressOf Toile_Paint
        AddHandler Toile.MouseDown, AddressOf Toile_MouseDown

        For i As Integer = 0 To NbCourbes - 1
            Courbes.Add(New SortedDictionary(Of Integer, Integer))
            TabCourbes.Add(New ComboBox)
            TabCourbes(i).DropDownStyle = ComboBoxStyle.DropDownList
            TabCourbes(i).Items.AddRange(New Object() {"---", "Modulation (1)", "Volume (7)", "Pan (10)", "Expression (11)", "Sustain (64)", "Reverb (91)", "Chorus (93)"})
            TabCourbes(i).SelectedIndex = 0
            TabCourbes(i).Location = New Point(2, HautEntête + i * HautBande + 4)
            TabCourbes(i).Size = New Size(LargGauche - 6, 21)
            Toile.Controls.Add(TabCourbes(i))
        Next
    End Sub

    ' Numéro du contrôleur de la courbe i, entre parenthèses dans sa liste ; -1 pour "---".
    Public Function Contrôleur(ByVal i As Integer) As Integer
        If TabCourbes(i).SelectedIndex <= 0 Then Return -1
        Return Val(Split(TabCourbes(i).Text, "(")(1))
    End Function

    Public Sub Clear_Courbes()
        For Each c In Courbes
            c.Clear()
        Next
        Toile.Invalidate()
    End Sub

    Public Sub Init_ControlSys()
        ' Retour au début des mesures.
        Défil.Value = 1
        Toile.Invalidate()
    End Sub

    Public Sub F4_Refresh()
        Toile.Invalidate()
    End Sub

    Private Sub Toile_MouseDown(sender As Object, e As MouseEventArgs)
        Dim Courbe As Integer = (e.Y - HautEntête) \ HautBande
        If e.X < LargGauche Or e.Y < HautEntête Or Courbe >= NbCourbes Then Exit Sub
        Dim Mesure As Integer = Défil.Value + (e.X - LargGauche) \ LargMesure
        If e.Button = MouseButtons.Right Then
            Courbes(Courbe).Remove(Mesure)
        Else
            Dim Haut As Integer = HautEntête + Courbe * HautBande
            Courbes(Courbe)(Mesure) = Math.Max(0, Math.Min(127, 127 * (Haut + HautBande - 2 - e.Y) \ (HautBande - 4)))
        End If
        Toile.Invalidate()
    End Sub

    Private Sub Toile_Paint(sender As Object, e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        Dim Acc As Dictionary(Of Integer, String) = ListeParMesure(PListAcc)
        Dim Marq As Dictionary(Of Integer, String) = ListeParMesure(PListMarq)
        Dim Police As New Font("Verdana", 7)
        Dim NbVues As Integer = (Toile.Width - LargGauche) \ LargMesure + 1
        For k As Integer = 0 To NbVues
            Dim m As Integer = Défil.Value + k
            Dim x As Integer = LargGauche + k * LargMesure
            g.DrawLine(Pens.LightGray, x, 0, x, HautEntête + NbCourbes * HautBande)
            g.DrawString(Convert.ToString(m), Police, Brushes.Gray, x + 1, 0)
            If Marq.ContainsKey(m) Then g.DrawString(Marq(m), Police, Brushes.DarkRed, x + 1, 11)
            If Acc.ContainsKey(m) Then g.DrawString(Acc(m), Police, Brushes.Black, x + 1, 22)
        Next
        For i As Integer = 0 To NbCourbes - 1
            Dim Haut As Integer = HautEntête + i * HautBande
            g.DrawLine(Pens.Silver, 0, Haut, Toile.Width, Haut)
            g.DrawString(If(LangueIHM = "fr", "Piste ", "Track ") & (i + 1), Police, Brushes.Silver, LargGauche + 2, Haut + 1)
            Dim Précédent As Point = Point.Empty
            For Each p In Courbes(i)
                If p.Key < Défil.Value Then Continue For
                Dim Pt As New Point(LargGauche + (p.Key - Défil.Value) * LargMesure + LargMesure \ 2, Haut + HautBande - 2 - p.Value * (HautBande - 4) \ 127)
                g.FillEllipse(Brushes.SteelBlue, Pt.X - 3, Pt.Y - 3, 6, 6)
                If Not Précédent.IsEmpty Then g.DrawLine(Pens.SteelBlue, Précédent, Pt)
                Précédent = Pt
            Next
        Next
        Police.Dispose()
    End Sub

End Class

' Panneau dessiné sans scintillement, commun aux éditeurs.
Public Class PanneauDessin
    Inherits Panel
    Public Sub New()
        Me.DoubleBuffered = True
        Me.BackColor = Color.White
    End Sub
End Class
