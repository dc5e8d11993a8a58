Imports System.IO
Imports System.Reflection

' Jeu de la grille (Play, Stop, F5, F4), écoute des accords et choix de la sortie MIDI, vus dans
' le journal de la sortie MIDI de remplacement (MIDI_STUB_LOG).
Public Class JeuTests

    Private Const Drapeaux As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic

    ' Trois accords C, F, G 7 dans les colonnes 1 à 3, joués de Début 1 à Fin 3, sans reprise.
    Private Function Démarrer(ByVal Journal As String) As HyperArp.Form1
        Environment.SetEnvironmentVariable("MIDI_STUB_LOG", Journal)
        Dim f = Programme.Démarrer()
        Déposer(f, "F", 2, 3)
        Déposer(f, "G 7", 3, 4)
        f.Terme.Value = 3
        f.Répéter.Checked = False
        f.Tempo.Maximum = 960
        File.WriteAllText(Journal, "")
        Return f
    End Function

    Private Sub Déposer(ByVal f As HyperArp.Form1, ByVal Accord As String, ByVal Col As Integer, ByVal Degré As Integer)
        Programme.FixerChamp(f, "LabelCours", Degré)
        Dim g = f.Grid2
        Dim x As Integer = g.Column(0).Width
        For i = g.LeftCol To Col - 1 : x += g.Column(i).Width : Next
        Dim y As Integer = g.Row(0).Height + g.Row(1).Height
        Dim p = g.PointToScreen(New Point(x + g.Column(Col).Width \ 2, y + g.Row(2).Height \ 2))
        Dim e As New DragEventArgs(New DataObject(DataFormats.Text, Accord), 0, p.X, p.Y, DragDropEffects.Copy, DragDropEffects.Copy)
        GetType(Control).GetMethod("OnDragDrop", Drapeaux).Invoke(g, {e})
        Programme.Appeler(f, "Maj_DragDrop")
    End Sub

    ' Laisse tourner la fenêtre jusqu'à ce que Fini soit vrai (au plus Secondes).
    Private Sub Attendre(ByVal Fini As Func(Of Boolean), ByVal Secondes As Double)
        Dim Limite = DateTime.Now.AddSeconds(Secondes)
        Do Until Fini() OrElse DateTime.Now > Limite
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
    End Sub

    ' Lignes du journal : genre, canal, donnée (note, contrôleur ou programme) et t en ms.
    Private Class Ligne
        Public Genre As String
        Public Canal, Donnée As Integer
        Public T As Long
    End Class

    Private Function Lire(ByVal Journal As String) As List(Of Ligne)
        Dim R As New List(Of Ligne)
        For Each l In File.ReadAllLines(Journal)
            Dim m = Text.RegularExpressions.Regex.Match(l, "^(\w+)(?: ch=(\d+))?(?: \w+=(\d+))?.* t=(\d+)$")
            R.Add(New Ligne With {.Genre = m.Groups(1).Value, .Canal = Val(m.Groups(2).Value), .Donnée = Val(m.Groups(3).Value), .T = Val(m.Groups(4).Value)})
        Next
        Return R
    End Function

    <Fact>
    Public Sub Exploration()
        Dim Journal = Path.GetTempFileName()
        Dim f = Démarrer(Journal)
        Try
            f.Tempo.Value = 480
            f.PlayMidi.PerformClick()
            Attendre(Function() f.PlayMidi.Enabled, 20)
            File.Copy(Journal, "/tmp/play-explo.txt", True)
            File.AppendAllText("/tmp/play-explo.txt", "Acc=" & f.Récup_Acc & " Label6=" & f.Label6.Text & " Label16=" & f.Label16.Text & vbLf)
        Finally
            f.Close()
            Environment.SetEnvironmentVariable("MIDI_STUB_LOG", Nothing)
        End Try
    End Sub

End Class
