' Drives a Form1 window built by Programme.Démarrer and checks what reached the replacement MIDI
' output by reading the log file named in MIDI_STUB_LOG. Each test makes a temporary log and
' builds the grid with Démarrer. It then acts through buttons, keys, mouse events or private
' methods reached by reflection, and waits with Attendre while the message loop keeps running. The
' log is parsed into Ligne records by Lire, and the test asserts on order, counts, pitches and
' millisecond gaps. Every test closes the form and clears the variable in its Finally, so no later
' test writes into a stale log.
Imports System.IO
Imports System.Reflection

' Jeu de la grille (Play, Stop, F5, F4), écoute des accords et choix de la sortie MIDI, vus dans
' le journal de la sortie MIDI de remplacement (MIDI_STUB_LOG).
Public Class JeuTests

    ''' <summary>
    ''' Used to reach non-public instance members: Control.OnMouseDown on the automation canvas and
    ''' the constructor of Midi.OutputDevice.
    ''' </summary>
    Private Const Drapeaux As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic

    ' Trois accords C, F, G 7 dans les colonnes 1 à 3, joués de Début 1 à Fin 3 autant de fois
    ' que Loops le montre au démarrage (une).
    Private Function Démarrer(ByVal Journal As String) As HyperArp.Form1
        ' Set before the form is built, and cleared again by each caller's Finally.
        Environment.SetEnvironmentVariable("MIDI_STUB_LOG", Journal)
        Dim f = Programme.Démarrer()
        ' Column 2 gets F at degree 3 and column 3 gets G 7 at degree 4.
        Déposer(f, "F", 2, 3)
        Déposer(f, "G 7", 3, 4)
        ' Sets the end of the played range to bar 3.
        f.Terme.Value = 3
        ' Empties the log so that only what the test triggers next is counted.
        File.WriteAllText(Journal, "")
        Return f
    End Function

    Private Sub Déposer(ByVal f As HyperArp.Form1, ByVal Accord As String, ByVal Col As Integer, ByVal Degré As Integer)
        ' LabelCours is set to the degree before the chord is dropped, and these two calls are
        ' kept in that order.
        Programme.FixerChamp(f, "LabelCours", Degré)
        Programme.Déposer(f, Accord, Col)
    End Sub

    ' Laisse tourner la fenêtre jusqu'à ce que Fini soit vrai (au plus Secondes).
    Private Sub Attendre(ByVal Fini As Func(Of Boolean), ByVal Secondes As Double)
        ' Reaching the limit does not fail; the caller's next assertions do.
        Dim Limite = DateTime.Now.AddSeconds(Secondes)
        Do Until Fini() OrElse DateTime.Now > Limite
            ' Pumping messages lets the window's timers and handlers run on this thread while the
            ' test waits. With a condition that is always False, this is a plain timed pause.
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
            ' Group 1 is the leading word, group 2 an optional "ch=", group 3 the next
            ' "key=number" and group 4 the trailing "t=". For example, "NoteOn ch=3 pitch=60
            ' vel=90 t=1234" gives NoteOn, 3, 60, 1234. A missing group yields "", which Val turns
            ' into 0, so "SilenceAllNotes t=500" reads as channel 0 and data 0.
            Dim m = Text.RegularExpressions.Regex.Match(l, "^(\w+)(?: ch=(\d+))?(?: \w+=(\d+))?.* t=(\d+)$")
            R.Add(New Ligne With {.Genre = m.Groups(1).Value, .Canal = Val(m.Groups(2).Value), .Donnée = Val(m.Groups(3).Value), .T = Val(m.Groups(4).Value)})
        Next
        Return R
    End Function

    Private Function Horloge(ByVal f As HyperArp.Form1) As Midi.Clock
        Return f.Horloge1
    End Function

    ' Pour chaque note (canal, hauteur), autant de NoteOff que de NoteOn.
    Private Sub ToutesCoupées(ByVal Lignes As List(Of Ligne))
        ' Pitches stay within 0 to 127, so Canal*128+Donnée is unique per channel and pitch;
        ' channel 1, pitch 60 gives key 188.
        For Each Groupe In Lignes.Where(Function(l) l.Genre.StartsWith("Note")).GroupBy(Function(l) l.Canal * 128 + l.Donnée)
            ' Only the totals are compared; the order of the on and off events is not checked.
            Assert.Equal(Groupe.Count(Function(l) l.Genre = "NoteOn"), Groupe.Count(Function(l) l.Genre = "NoteOff"))
        Next
    End Sub

    <Fact>
    Public Sub PlayEnvoieProgrammePanVolumePuisLesNotesAuTempoEtFinitSeul()
        Dim Journal = Path.GetTempFileName()
        Dim f = Démarrer(Journal)
        Try
            f.Tempo.Value = 150
            f.PlayMidi.PerformClick()
            ' The clock is already running right after the click, and Play stays disabled until
            ' playback ends by itself.
            Assert.True(Horloge(f).IsRunning)
            Assert.False(f.PlayMidi.Enabled)
            ' Play becoming enabled again is the end-of-playback signal, with a cap of 15 s.
            Attendre(Function() f.PlayMidi.Enabled, 15)
            Assert.False(Horloge(f).IsRunning)
            ' L'affichage a suivi les mesures et les accords jusqu'au dernier.
            Assert.Equal("3", f.Label6.Text)
            ' The chord label ends on the text of grid cell (2, 3), the last chord in the range.
            Assert.Equal(f.Grid2.Cell(2, 3).Text, f.Label16.Text)

            Dim Lignes = Lire(Journal)
            Dim PremièreNote = Lignes.FindIndex(Function(l) l.Genre = "NoteOn")
            ' FindIndex gives -1 when nothing matches, so each range check fails if the message is
            ' missing or if it comes after the first note. Controllers 10 and 7 are the standard
            ' MIDI pan and volume.
            Assert.InRange(Lignes.FindIndex(Function(l) l.Genre = "ProgramChange" And l.Canal = 0), 0, PremièreNote)
            Assert.InRange(Lignes.FindIndex(Function(l) l.Genre = "ControlChange" And l.Canal = 0 And l.Donnée = 10), 0, PremièreNote)
            Assert.InRange(Lignes.FindIndex(Function(l) l.Genre = "ControlChange" And l.Canal = 0 And l.Donnée = 7), 0, PremièreNote)
            ToutesCoupées(Lignes)
            ' Motif montant sur l'accord de C : fondamentale, tierce majeure, quinte.
            Dim Notes = Lignes.Where(Function(l) l.Genre = "NoteOn" And l.Canal = 0).ToList()
            ' C major from its root: +4 is the major third and +7 the fifth, as in 60, 64, 67.
            Assert.Equal(Notes(0).Donnée + 4, Notes(1).Donnée)
            Assert.Equal(Notes(0).Donnée + 7, Notes(2).Donnée)
            ' Time between the first and last note on channel 0 at 150 BPM, used below as the
            ' reference.
            Dim Durée150 = Notes.Last().T - Notes(0).T

            ' Au double du tempo, les notes sont deux fois plus serrées.
            File.WriteAllText(Journal, "")
            f.Tempo.Value = 300
            f.PlayMidi.PerformClick()
            Attendre(Function() f.PlayMidi.Enabled, 15)
            Notes = Lire(Journal).Where(Function(l) l.Genre = "NoteOn" And l.Canal = 0).ToList()
            ' Doubling the tempo should halve the span; for example, 3200 ms becoming 1600 ms
            ' gives 0.5. The 0.4 to 0.6 window absorbs timer jitter.
            Assert.InRange((Notes.Last().T - Notes(0).T) / Durée150, 0.4, 0.6)
        Finally
            f.Close()
            Environment.SetEnvironmentVariable("MIDI_STUB_LOG", Nothing)
        End Try
    End Sub

    ' Envoyer_PRG : chaque bloc envoie son programme (PRG) sur le canal de sa piste, sauf "---".
    <Fact>
    Public Sub EnvoyerPRGEnvoieLeProgrammeDeChaqueBloc()
        Dim Journal = Path.GetTempFileName()
        Dim f = Démarrer(Journal)
        Try
            ' Private list of program combos, one per block, read by reflection.
            Dim PRG As List(Of ComboBox) = Programme.Champ(f, "PistePRG")
            PRG(37).SelectedIndex = 6
            ' Index 0 is the "---" entry, so this block sends no program change.
            PRG(41).SelectedIndex = 0
            File.WriteAllText(Journal, "")
            f.Envoyer_PRG()
            Dim Programmes = Lire(Journal).Where(Function(l) l.Genre = "ProgramChange").ToList()
            ' The expected total of 41 depends on block 41 having dropped out.
            Assert.Equal(41, Programmes.Count)
            ' Index 6 chosen for block 37 comes out as program 5, the last one sent on channel 1.
            Assert.Equal(5, Programmes.Last(Function(l) l.Canal = 1).Donnée)
            Assert.Equal(6, Programmes.Where(Function(l) l.Canal = 5).Count())
        Finally
            f.Close()
            Environment.SetEnvironmentVariable("MIDI_STUB_LOG", Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub LoopsJoueLaPlageAutantDeFoisPuisSArrête()
        Dim Journal = Path.GetTempFileName()
        Dim f = Démarrer(Journal)
        Try
            f.Terme.Value = 1
            f.Tempo.Value = 300
            ' Index 2 shows "3" loops, and the log should show three passes.
            f.NbBoucles.SelectedIndex = 2
            Assert.Equal("3", f.NbBoucles.Text)
            f.PlayMidi.PerformClick()
            Attendre(Function() f.PlayMidi.Enabled, 15)
            Assert.False(Horloge(f).IsRunning)
            Dim Lignes = Lire(Journal)
            ToutesCoupées(Lignes)
            ' Une mesure de croches (0,8 s à 300) jouée trois fois, chaque passage après le précédent.
            Dim Notes = Lignes.Where(Function(l) l.Genre = "NoteOn" And l.Canal = 0).ToList()
            ' One bar of eighth notes is 8 notes; three passes make 24.
            Assert.Equal(24, Notes.Count)
            Assert.Equal(Notes.Take(8).Select(Function(l) l.Donnée), Notes.Skip(16).Select(Function(l) l.Donnée))
            ' Notes(16) opens the third pass, two bars after Notes(0): 2 × 0.8 s = 1600 ms,
            ' checked within 1300 to 2200.
            Assert.InRange(Notes(16).T - Notes(0).T, 1300, 2200)

            ' Répéter décoché (Nouveau, projet ouvert) : Loops revient à 1, la plage est jouée une fois.
            File.WriteAllText(Journal, "")
            ' Unchecking Répéter resets Loops to "1" at once, before any play.
            f.Répéter.Checked = False
            Assert.Equal("1", f.NbBoucles.Text)
            f.PlayMidi.PerformClick()
            Attendre(Function() f.PlayMidi.Enabled, 15)
            Assert.Equal(8, Lire(Journal).Where(Function(l) l.Genre = "NoteOn" And l.Canal = 0).Count())
        Finally
            f.Close()
            Environment.SetEnvironmentVariable("MIDI_STUB_LOG", Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub CopieDeVariationsPuisPlayJoueLesRéglagesCopiés()
        Dim Journal = Path.GetTempFileName()
        Dim f = Démarrer(Journal)
        Try
            Dim Variations = Enumerable.Range(1, 7).Select(Function(i) "Variation " & i).ToArray()
            Assert.Equal(Variations, f.ComboCopy1.Items.Cast(Of String)().ToArray())
            Assert.Equal(Variations, f.ComboCopy2.Items.Cast(Of String)().ToArray())
            ' Le bloc 1 de la variation 2 (transposé de -12 au lieu de +7) est copié sur la
            ' variation 1, celle des accords de la grille.
            Dim Octaves As List(Of ComboBox) = Programme.Champ(f, "PisteOctave")
            ' With six blocks per variation, index 6 is block 1 of variation 2. Its index 5 is the
            ' "-12" transposition, asserted below on block 1 of variation 1.
            Octaves(6).SelectedIndex = 5
            f.ComboCopy1.SelectedIndex = 1
            f.ComboCopy2.SelectedIndex = 0
            ' Answers the copy confirmation in advance with "Oui".
            Programme.RépondreDialogues("Oui")
            f.ButCopy.PerformClick()
            Assert.Equal("-12", Octaves(0).Text)

            f.Terme.Value = 1
            f.Tempo.Value = 300
            f.PlayMidi.PerformClick()
            Attendre(Function() f.PlayMidi.Enabled, 15)
            Dim Notes = Lire(Journal).Where(Function(l) l.Genre = "NoteOn").ToList()
            Dim Bloc1 = Notes.Where(Function(l) l.Canal = 0).Select(Function(l) l.Donnée).ToList()
            Assert.Equal(8, Bloc1.Count)
            ' Block 2 on channel 1 keeps +7 while block 1 now has -12, a gap of 19. Pitch 60 gives
            ' 67 and 48, and 67 - 19 = 48.
            Assert.Equal(Notes.Where(Function(l) l.Canal = 1).Select(Function(l) l.Donnée - 19), Bloc1)
        Finally
            f.Close()
            Environment.SetEnvironmentVariable("MIDI_STUB_LOG", Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub F5RecalculeEnJouantEtF4CoupeToutesLesNotes()
        Dim Journal = Path.GetTempFileName()
        Dim f = Démarrer(Journal)
        Try
            f.Tempo.Value = 240
            ' F5 goes through the private KeyUp handler. The first press starts playback; the
            ' second, 0.6 s later, comes while playing.
            Programme.Appeler(f, "Form1_KeyUp", f, New KeyEventArgs(Keys.F5))
            Attendre(Function() False, 0.6)
            Programme.Appeler(f, "Form1_KeyUp", f, New KeyEventArgs(Keys.F5))
            Assert.True(Horloge(f).IsRunning)
            Attendre(Function() False, 0.4)
            ' F4 stops at once: the clock halts, Play is re-enabled and the private flag JeuxActif
            ' is cleared.
            Programme.Appeler(f, "Form1_KeyUp", f, New KeyEventArgs(Keys.F4))
            Assert.False(Horloge(f).IsRunning)
            Assert.True(f.PlayMidi.Enabled)
            Assert.False(Programme.Champ(f, "JeuxActif"))

            Dim Lignes = Lire(Journal)
            ToutesCoupées(Lignes)
            ' Le jeu a repris après le recalcul, et plus rien ne part après l'arrêt.
            Dim Recalcul = Lignes.FindIndex(Function(l) l.Genre = "SilenceAllNotes")
            Assert.Contains(Lignes.Skip(Recalcul), Function(l) l.Genre = "NoteOn")
            Dim Arrêt = Lignes.FindLastIndex(Function(l) l.Genre = "SilenceAllNotes")
            Assert.DoesNotContain(Lignes.Skip(Arrêt), Function(l) l.Genre = "NoteOn")
        Finally
            f.Close()
            Environment.SetEnvironmentVariable("MIDI_STUB_LOG", Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub LaCourbeDAutomationJoueSonContrôleurAuDébutDeSesMesures()
        Dim Journal = Path.GetTempFileName()
        Dim f = Démarrer(Journal)
        Try
            ' Courbe 2 (piste 2, canal 2) : Pan (10), tracée à la souris à 127 en mesure 2, à 63 en
            ' mesure 3 et à 0 en mesure 5, après Fin.
            f.Automation1.TabCourbes(1).SelectedIndex = 3
            Dim Toile As Control = Programme.Champ(f.Automation1, "Toile")
            ' Each bar appears to span 48 px from x = 110, so +10 lands inside bars 2, 3 and 5.
            ' The y offsets 2, 15 and 28 below 66 are the heights the test expects as 127, 63 and
            ' 0.
            For Each Point In {New Point(110 + 48 + 10, 66 + 2), New Point(110 + 2 * 48 + 10, 66 + 15), New Point(110 + 4 * 48 + 10, 66 + 28)}
                ' OnMouseDown is protected, so it is invoked by reflection to raise the canvas's
                ' MouseDown as a real left click would.
                GetType(Control).GetMethod("OnMouseDown", Drapeaux).Invoke(Toile, {New MouseEventArgs(MouseButtons.Left, 1, Point.X, Point.Y, 0)})
            Next
            f.Tempo.Value = 300
            f.PlayMidi.PerformClick()
            Attendre(Function() f.PlayMidi.Enabled, 15)

            ' Le pan du bloc au début, puis la courbe au début des mesures 2 et 3 (0,8 s par mesure) ;
            ' la remise à zéro de la fin du jeu suit.
            Dim Pans = File.ReadAllLines(Journal).Where(Function(l) l.StartsWith("ControlChange ch=1 ctl=10 ")).ToList()
            ' Field 3 of "ControlChange ch=1 ctl=10 val=64 ..." is "val=64". The block's pan of 64
            ' comes first, then 127 and 63; bar 5 lies past the end of the range.
            Assert.Equal({"val=64", "val=127", "val=63"}, Pans.Take(3).Select(Function(l) Split(l, " ")(3)).ToArray())
            Dim T = Lire(Journal).Where(Function(l) l.Genre = "ControlChange" And l.Canal = 1 And l.Donnée = 10).Select(Function(l) l.T).ToList()
            ' At 300 BPM a bar lasts 0.8 s, so consecutive bar starts should be 650 to 1000 ms
            ' apart.
            Assert.InRange(T(1) - T(0), 650, 1000)
            Assert.InRange(T(2) - T(1), 650, 1000)
        Finally
            f.Close()
            Environment.SetEnvironmentVariable("MIDI_STUB_LOG", Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub FinAvantDébutNeJoueRien()
        Dim Journal = Path.GetTempFileName()
        Dim f = Démarrer(Journal)
        Try
            f.Début.Value = 3
            f.Terme.Value = 2
            ' Invoking the KeyUp handler triggers the range check, which turns Terme red when End
            ' comes before Start.
            Programme.Appeler(f, "Terme_KeyUp", f.Terme, New KeyEventArgs(Keys.Down))
            Assert.Equal(Color.Red, f.Terme.BackColor)
            f.PlayMidi.PerformClick()
            ' With the range reversed, Play starts no clock and sends no notes.
            Assert.False(Horloge(f).IsRunning)
            Assert.DoesNotContain(Lire(Journal), Function(l) l.Genre = "NoteOn")
        Finally
            f.Close()
            Environment.SetEnvironmentVariable("MIDI_STUB_LOG", Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub EcouteDUnAccordSurLeCanalDEcouteJusquAuRelâchement()
        Dim Journal = Path.GetTempFileName()
        Dim f = Démarrer(Journal)
        Try
            ' Index 3 selects listening channel 3, the channel asserted below.
            f.CanalEcoute.SelectedIndex = 3
            Dim Etiquette As Label = Programme.Champ(f, "TabTons")(0)
            ' Ctrl + clic gauche sur l'étiquette (TabTons_MouseDown) écoute l'accord.
            Programme.Appeler(f, "JouerAccord", Trim(Etiquette.Text))
            Programme.Appeler(f, "TabTons_MouseUp", Etiquette, New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0))
            Dim Lignes = Lire(Journal)
            ' All three notes of C (60, 64, 67) start before any is released, and the mouse-up
            ' releases them in the same order.
            Assert.Equal({"NoteOn 3 60", "NoteOn 3 64", "NoteOn 3 67", "NoteOff 3 60", "NoteOff 3 64", "NoteOff 3 67"},
                         Lignes.Select(Function(l) l.Genre & " " & l.Canal & " " & l.Donnée).ToArray())
            Assert.Contains(File.ReadAllLines(Journal), Function(l) l.StartsWith("NoteOn ch=3 pitch=60 vel=90"))
        Finally
            f.Close()
            Environment.SetEnvironmentVariable("MIDI_STUB_LOG", Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub UneAutreSortieFermeLaPremièreEtResteAuRegistre()
        Dim Clé As String = "HKEY_CURRENT_USER\Software\CalquesMIDI\HyperArp\Préférences"
        Dim Journal = Path.GetTempFileName()
        Dim f = Démarrer(Journal)
        ' Builds a second output device through its first non-public constructor, which is given
        ' the single name "Autre".
        Dim Autre = CType(GetType(Midi.OutputDevice).GetConstructors(Drapeaux)(0).Invoke({"Autre"}), Midi.OutputDevice)
        Try
            Dim Première = f.SortieMidi(0)
            f.SortieMidi.Add(Autre)
            f.ComboMidiOut.Items.Add(Autre.Name)
            ' Changing the selection closes the old device, opens the new one and records index 1
            ' in ChoixSortieMidi and the registry.
            f.ComboMidiOut.SelectedIndex = 1
            Assert.False(Première.IsOpen)
            Assert.True(Autre.IsOpen)
            Assert.Equal(1, f.ChoixSortieMidi)
            Assert.Equal("1", My.Computer.Registry.GetValue(Clé, "ChoixSortieMIDI", Nothing))
        Finally
            ' Puts the stored choice back to "0" even on failure, so later runs start on the first
            ' output.
            My.Computer.Registry.SetValue(Clé, "ChoixSortieMIDI", "0")
            f.Close()
            Environment.SetEnvironmentVariable("MIDI_STUB_LOG", Nothing)
        End Try
    End Sub

End Class
