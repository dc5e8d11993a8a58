' Clavier à l'écran (Outils > KeyBoard, Edition > Clavier) : un clic sur une touche joue la note
' sur le canal d'écoute de la fenêtre principale (CanalEcoute, VéloEcoute) ; la touche jouée
' prend une couleur quand CheckBox1 est coché et Label1 montre la note.
Public Class Clavier
    Inherits Form

    Public CheckBox1 As New CheckBox With {.Text = "Afficher les notes jouées", .AutoSize = True, .Location = New Point(6, 6)}
    Public Label1 As New Label With {.AutoSize = True, .Location = New Point(200, 8)}
    ' Touches du clavier : Tag = numéro de note MIDI. Quatre octaves à partir de Do 2 (36).
    Public Touches As New List(Of Label)

    Private Const NoteBasse As Integer = 36
    Private Const NbOctaves As Integer = 4
    Private Const LargBlanche As Integer = 22
    Private Const HautBlanche As Integer = 100
    Private ReadOnly CouleurJouée As Color = Color.Orange
    Private ReadOnly NomsLat() As String = {"Do", "Do#", "Ré", "Ré#", "Mi", "Fa", "Fa#", "Sol", "Sol#", "La", "La#", "Si"}
    Private ReadOnly NomsAngl() As String = {"C", "C#", "D", "D#", "E", "F", "F#", "G", "G#", "A", "A#", "B"}

    Public Sub New()
        Text = "Clavier"
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        StartPosition = FormStartPosition.CenterScreen
        ShowInTaskbar = False
        ClientSize = New Size(7 * NbOctaves * LargBlanche + 12, HautBlanche + 40)
        Controls.Add(CheckBox1)
        Controls.Add(Label1)

        Dim n, x As Integer
        Dim Noires As New List(Of Label)
        x = 6
        For n = NoteBasse To NoteBasse + 12 * NbOctaves - 1
            Dim t As New Label With {.Tag = n, .BorderStyle = BorderStyle.FixedSingle}
            If Noire(n) Then
                t.BackColor = Color.Black
                t.SetBounds(x - 7, 32, 14, HautBlanche * 6 \ 10)
                Noires.Add(t)
            Else
                t.BackColor = Color.White
                t.SetBounds(x, 32, LargBlanche, HautBlanche)
                x += LargBlanche
            End If
            AddHandler t.MouseDown, AddressOf Touche_MouseDown
            AddHandler t.MouseUp, AddressOf Touche_MouseUp
            Touches.Add(t)
            Controls.Add(t)
        Next
        ' Les touches noires passent au-dessus des blanches, une fois la fenêtre chargée : Mono ne
        ' change pas l'ordre des touches avant.
        AddHandler Load, Sub()
                             For Each t In Noires
                                 t.BringToFront()
                             Next
                         End Sub
    End Sub

    Private Function Noire(ByVal Note As Integer) As Boolean
        Select Case Note Mod 12
            Case 1, 3, 6, 8, 10
                Return True
        End Select
        Return False
    End Function

    Private Sub Touche_MouseDown(sender As Object, e As MouseEventArgs)
        Dim Note As Integer = CInt(sender.Tag)
        Form1.JouerNote2(CByte(Note), CByte(Form1.CanalEcoute.Text), CByte(Form1.VéloEcoute.Value))
        If CheckBox1.Checked Then sender.BackColor = CouleurJouée
        If Langue = "fr" Then
            Label1.Text = NomsLat(Note Mod 12) & CStr(Note \ 12 - 1) & "  (" & CStr(Note) & ")"
        Else
            Label1.Text = NomsAngl(Note Mod 12) & CStr(Note \ 12 - 1) & "  (" & CStr(Note) & ")"
        End If
    End Sub

    Private Sub Touche_MouseUp(sender As Object, e As MouseEventArgs)
        Form1.StoperNote2(CByte(sender.Tag), CByte(Form1.CanalEcoute.Text), 0)
        RAZ_Couleur(sender)
    End Sub

    Private Sub RAZ_Couleur(ByVal t As Label)
        If Noire(CInt(t.Tag)) Then t.BackColor = Color.Black Else t.BackColor = Color.White
    End Sub

    ' Toutes les touches reprennent leur couleur (après une erreur de sortie MIDI par exemple).
    Public Sub RAZ_CouleurNotes()
        For Each t In Touches
            RAZ_Couleur(t)
        Next
    End Sub

End Class
