Imports System.IO
Imports System.Reflection

' Le moteur d'arpèges (MainArp.CalculArp) et l'export MIDI (Fichiers > Export MIDI, Export Modèle MIDI).
Public Class MoteurTests

    ' Grille de quatre accords, deux mesures chacun : C, A m, F, G 7 ; plage 1..8, tempo 100.
    Private Function Démarrer4Accords() As HyperArp.Form1
        Dim f = Programme.Démarrer()
        Dim Accords() As String = {"C", "A m", "F", "G 7"}
        For i As Integer = 0 To 3
            Programme.Appeler(f, "EcritureAccordDsGrid2", Accords(i), 2 * i + 1)
        Next
        f.Maj_Répétition()
        f.Grid2.Cell(3, 7).Text = "2"
        f.Terme.Value = 8
        f.Tempo.Value = 100
        Return f
    End Function

    ' Notes MIDI de l'accord i de la plage, comme le voicing les donne.
    Private Function NotesAccord(ByVal f As HyperArp.Form1, ByVal i As Integer) As List(Of Integer)
        Return Split(Split(f.Récup_notesAcc2, ",")(i), " ").Select(Function(n) HyperArp.Harmonie.ValNoteCubase.IndexOf(UCase(n))).OrderBy(Function(n) n).ToList()
    End Function

    ' Répond au dialogue d'enregistrement de d : Chemin, ou Annuler si Chemin est Nothing.
    Private Sub RépondreFichier(ByVal d As FileDialog, ByVal Chemin As String)
        Dim Champ = Function(Nom As String) GetType(FileDialog).GetField(Nom, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(d)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               Dim fo As Form = Champ("form")
                               If fo Is Nothing OrElse Not fo.Visible Then Exit Sub
                               t.Stop()
                               If Chemin Is Nothing Then
                                   CType(Champ("cancelButton"), Button).PerformClick()
                               Else
                                   CType(Champ("fileNameComboBox"), ComboBox).Text = Chemin
                                   CType(Champ("openSaveButton"), Button).PerformClick()
                               End If
                           End Sub
        t.Start()
    End Sub

    ' Les pistes d'un fichier MIDI standard : pour chacune, ses messages (tic absolu, octets).
    Private Function LireMidi(ByVal Chemin As String) As List(Of List(Of Tuple(Of Long, Byte())))
        Dim b() As Byte = File.ReadAllBytes(Chemin)
        Dim Pistes As New List(Of List(Of Tuple(Of Long, Byte())))
        Dim p As Integer = 14
        Dim Vlq = Function() As Long
                      Dim v As Long = 0
                      Do
                          v = (v << 7) Or (b(p) And 127)
                          p += 1
                      Loop While b(p - 1) >= 128
                      Return v
                  End Function
        Assert.Equal("MThd", Text.Encoding.ASCII.GetString(b, 0, 4))
        For k As Integer = 1 To b(10) * 256 + b(11)
            Assert.Equal("MTrk", Text.Encoding.ASCII.GetString(b, p, 4))
            Dim Fin As Integer = p + 8 + ((b(p + 4) * 256 + b(p + 5)) * 256 + b(p + 6)) * 256 + b(p + 7)
            Dim Msgs As New List(Of Tuple(Of Long, Byte()))
            Dim Tic As Long = 0
            p += 8
            Do While p < Fin
                Tic += Vlq()
                Dim Début As Integer = p
                If b(p) = &HFF Then
                    p += 2
                    Dim l As Integer = Vlq()
                    p += l
                Else
                    p += IIf((b(p) And &HF0) = &HC0, 2, 3)
                End If
                Msgs.Add(Tuple.Create(Tic, b.Skip(Début).Take(p - Début).ToArray()))
            Loop
            Pistes.Add(Msgs)
        Next
        Return Pistes
    End Function

    Private Function NotesOn(ByVal Piste As List(Of Tuple(Of Long, Byte()))) As List(Of Tuple(Of Long, Byte()))
        Return Piste.Where(Function(m) (m.Item2(0) And &HF0) = &H90).ToList()
    End Function

    <Fact>
    Public Sub ExportMidiEcritLesArpègesDesBlocs()
        Dim f = Démarrer4Accords()
        Dim Fichier As String = Path.Combine(Path.GetTempPath(), "moteur-" & Guid.NewGuid().ToString() & ".mid")
        Programme.RépondreDialogues("Oui")
        RépondreFichier(f.SaveFileDialog1, Fichier)
        f.MenuExportsMIDI.PerformClick()

        Dim Pistes = LireMidi(Fichier)
        ' Piste du tempo, puis une piste par bloc actif de la variation 1 (les six).
        Assert.Equal(7, Pistes.Count)
        Assert.Contains(Pistes(0), Function(m) m.Item2(1) = &H51 AndAlso m.Item2(3) * 65536 + m.Item2(4) * 256 + m.Item2(5) = 600000)
        Dim Bloc1 = Pistes(1)
        Assert.Contains(Bloc1, Function(m) m.Item2(0) = &HC0 AndAlso m.Item2(1) = 0)
        Assert.Contains(Bloc1, Function(m) m.Item2(0) = &HB0 AndAlso m.Item2(1) = 10 AndAlso m.Item2(2) = 64)
        ' ArpMotif 1 en croches (240 tics), transposé de +7, vélocité 95, sur le canal de la piste 1.
        Dim Notes = NotesOn(Bloc1)
        Assert.All(Notes, Sub(m) Assert.Equal(&H90 Or HyperArp.MainArp.LesPistes(0).Canal, CInt(m.Item2(0))))
        Assert.All(Notes, Sub(m) Assert.Equal(95, CInt(m.Item2(2))))
        Assert.Equal(64, Notes.Count)
        For i As Integer = 0 To 3
            Dim Acc = NotesAccord(f, i)
            For s As Integer = 0 To 15
                Dim m = Notes(i * 16 + s)
                Assert.Equal(CLng((i * 16 + s) * 240), m.Item1)
                Assert.Equal(Acc(s Mod Acc.Count) + 7, CInt(m.Item2(1)))
            Next
        Next
        f.Close()
    End Sub

    <Fact>
    Public Sub SansControleursNiProgrammeNiPan()
        Dim f = Démarrer4Accords()
        Dim Fichier As String = Path.Combine(Path.GetTempPath(), "moteur-" & Guid.NewGuid().ToString() & ".mid")
        Programme.RépondreDialogues("Non")
        RépondreFichier(f.SaveFileDialog1, Fichier)
        f.MenuExportsMIDI.PerformClick()

        Dim Pistes = LireMidi(Fichier)
        Assert.Equal(64, NotesOn(Pistes(1)).Count)
        Assert.DoesNotContain(Pistes.SelectMany(Function(x) x), Function(m) m.Item2(0) >= &HB0 And m.Item2(0) < &HD0)
        f.Close()
    End Sub

    <Fact>
    Public Sub AnnulerLeDialogueNEcritRien()
        Dim f = Démarrer4Accords()
        Dim Temp As String = Path.Combine(CStr(Programme.Appeler(f, "Création_CTemp")), "djgbv58147.mid")
        If File.Exists(Temp) Then File.Delete(Temp)
        Programme.RépondreDialogues("Oui")
        RépondreFichier(f.SaveFileDialog1, Nothing)
        f.MenuExportsMIDI.PerformClick()

        Assert.False(File.Exists(Temp))
        Assert.DoesNotContain("Erreur", HyperArp.My.MyProject.Forms.MessageHV.PContenuMess)
        f.Close()
    End Sub

    <Fact>
    Public Sub LeMotifDuBlocChoisitLesNotes()
        Dim f = Démarrer4Accords()
        Dim Motifs As List(Of ComboBox) = Programme.Champ(f, "PisteMotif")
        Motifs(0).SelectedIndex = 12        ' Full Chord
        HyperArp.MainArp.CalculArp(False)

        Dim Canal As Byte = HyperArp.MainArp.LesPistes(0).Canal
        Dim AuDébut = HyperArp.MainArp.Evénements.Where(Function(e) e.Genre = "NoteOn" And e.Canal = Canal And e.Temps = 0).Select(Function(e) e.Donnée1 - 7)
        Assert.Equal(NotesAccord(f, 0), AuDébut.OrderBy(Function(n) n).ToList())
        ' Les programmes, pans et volumes viennent avant les notes.
        Assert.Equal("PRG", HyperArp.MainArp.Evénements(0).Genre)
        f.Close()
    End Sub

    <Fact>
    Public Sub UnBlocMuetNeJouePas()
        Dim f = Démarrer4Accords()
        Dim Mutes As List(Of CheckBox) = Programme.Champ(f, "PisteMute")
        Mutes(1).Checked = False
        HyperArp.MainArp.CalculArp(False)

        Dim Canaux = HyperArp.MainArp.Evénements.Where(Function(e) e.Genre = "NoteOn").Select(Function(e) e.Canal).Distinct().ToList()
        Assert.DoesNotContain(HyperArp.MainArp.LesPistes(1).Canal, Canaux)
        Assert.Contains(HyperArp.MainArp.LesPistes(0).Canal, Canaux)
        f.Close()
    End Sub

    ' Un clic sur la toile d'un piano roll au pas Pas (depuis la mesure 1), sur la ligne de la note
    ' Hauteur mise en haut : une note d'une double croche.
    Private Sub Tracer(ByVal Roll As HyperArp.PianoRoll, ByVal Pas As Integer, ByVal Hauteur As Integer)
        Roll.PTopRow = 127 - Hauteur
        GetType(Control).GetMethod("OnMouseDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Programme.Champ(Roll, "Toile"), {New MouseEventArgs(MouseButtons.Left, 1, 70 + Pas * 8 + 2, 75 + 2, 0)})
        GetType(Control).GetMethod("OnMouseUp", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Programme.Champ(Roll, "Toile"), {New MouseEventArgs(MouseButtons.Left, 1, 70 + Pas * 8 + 2, 75 + 2, 0)})
    End Sub

    ' Export MIDI (réponse Oui) dans un fichier temporaire ; rend ses notes jouées, piste par
    ' piste : "tic statut note".
    Private Function Exporter(ByVal f As HyperArp.Form1) As List(Of String())
        Dim Fichier As String = Path.Combine(Path.GetTempPath(), "moteur-" & Guid.NewGuid().ToString() & ".mid")
        Programme.RépondreDialogues("Oui")
        RépondreFichier(f.SaveFileDialog1, Fichier)
        f.MenuExportsMIDI.PerformClick()
        Dim Pistes = LireMidi(Fichier)
        File.Delete(Fichier)
        Return Pistes.Select(Function(p) NotesOn(p).Select(Function(m) m.Item1 & " " & m.Item2(0) & " " & m.Item2(1)).ToArray()).ToList()
    End Function

    ' Enregistre le projet, ferme la fenêtre et rouvre le projet dans une nouvelle.
    Private Function EnregistrerPuisOuvrir(ByVal f As HyperArp.Form1) As HyperArp.Form1
        Dim Projet As String = Path.GetTempFileName()
        f.FichierEnreg = Projet
        f.IndicateurEnreg = True
        f.Enregistrer()
        f.Close()
        f = Programme.Démarrer()
        Programme.FixerChamp(f, "FichierEntréSurClic", Projet)
        Programme.Appeler(f, "Ouvrir2")
        File.Delete(Projet)
        Return f
    End Function

    <Fact>
    Public Sub LesNotesDesPianoRollsPartentSurLeursPistesEtSontGardées()
        Dim f = Démarrer4Accords()
        Dim Onglets As TabControl = f.TabControl4
        ' Piano roll 1 (onglet 7) : do 4 au temps 2 de la mesure 3, et ré 4 à la mesure 9, après
        ' Fin ; piano roll 4 (onglet 11) : mi 4 au début.
        Onglets.SelectedTab = f.Tab_PianoRoll1
        Tracer(f.listPIANOROLL(0), 36, 60)
        Tracer(f.listPIANOROLL(0), 128, 62)
        Onglets.SelectedTab = f.Tab_PianoRoll4
        Tracer(f.listPIANOROLL(3), 0, 64)
        ' Passer d'un onglet de piano roll à l'autre ne change les notes d'aucun.
        Onglets.SelectedTab = f.Tab_PianoRoll1
        Onglets.SelectedTab = f.Tab_PianoRoll2
        Assert.Equal("Notes,60;36;1;100,62;128;1;100", f.listPIANOROLL(0).Det_LigneNotes())
        Assert.Equal("Notes", f.listPIANOROLL(1).Det_LigneNotes())
        Assert.Equal("Notes,64;0;1;100", f.listPIANOROLL(3).Det_LigneNotes())

        ' Après le tempo et les six blocs : la piste 7 (canal 7) et la piste 11 (canal 11).
        Dim Pistes = Exporter(f)
        Assert.Equal(9, Pistes.Count)
        Assert.Equal({"4320 150 60"}, Pistes(7))
        Assert.Equal({"0 154 64"}, Pistes(8))

        f = EnregistrerPuisOuvrir(f)
        Assert.Equal("Notes,60;36;1;100,62;128;1;100", f.listPIANOROLL(0).Det_LigneNotes())
        Assert.Equal("Notes,64;0;1;100", f.listPIANOROLL(3).Det_LigneNotes())
        f.Close()
    End Sub

    <Fact>
    Public Sub LesCoupsDeBatteriePartentSurLeCanal10EtSontGardés()
        Dim f = Démarrer4Accords()
        f.TabControl4.SelectedTab = f.Tab_DrumEdit
        Dim G As FlexCell.Grid = f.Drums.F2.Controls.OfType(Of FlexCell.Grid)().First()
        ' Grosse caisse (ligne 3) au premier pas ; caisse claire (ligne 4) au temps 2 de la mesure 2.
        EditeursTests.Cliquer(G, 3, 1)
        EditeursTests.Cliquer(G, 4, 21)

        ' Après le tempo et les six blocs, la piste 10 : notes 36 et 38 sur le canal 10.
        Dim Pistes = Exporter(f)
        Assert.Equal(8, Pistes.Count)
        Assert.Equal({"0 153 36", "2400 153 38"}, Pistes(7))

        f = EnregistrerPuisOuvrir(f)
        Assert.Equal("x", f.Drums(False, 1, 1, 1, 1))
        Assert.Equal("x", f.Drums(False, 2, 2, 2, 1))
        f.Close()
    End Sub

    <Fact>
    Public Sub FiltreUnissonNeRejouePasUneNoteQuiSonneDéjà()
        Dim Journal = Path.GetTempFileName()
        Environment.SetEnvironmentVariable("MIDI_STUB_LOG", Journal)
        Dim f = Démarrer4Accords()
        Dim Fichier As String = Path.Combine(Path.GetTempPath(), "moteur-" & Guid.NewGuid().ToString() & ".mid")
        Try
            ' Les blocs 3 à 6 doublent le bloc 1 ; le bloc 2, transposé de 0 au lieu de +7, ne joue
            ' jamais au même moment une hauteur du bloc 1.
            Dim Octaves As List(Of ComboBox) = Programme.Champ(f, "PisteOctave")
            Octaves(1).SelectedIndex = 3
            f.FiltreUni.Checked = True
            Programme.RépondreDialogues("Non")
            RépondreFichier(f.SaveFileDialog1, Fichier)
            f.MenuExportsMIDI.PerformClick()
            Dim Pistes = LireMidi(Fichier)
            Assert.Equal(3, Pistes.Count)
            Assert.Equal(64, NotesOn(Pistes(1)).Count)
            Assert.Equal(64, NotesOn(Pistes(2)).Count)

            ' Au jeu aussi ; sans le filtre, les six blocs jouent.
            Dim Canaux = Function() File.ReadAllLines(Journal).Where(Function(l) l.StartsWith("NoteOn")).Select(Function(l) Split(Split(l, "ch=")(1), " ")(0)).Distinct().OrderBy(Function(c) c).ToArray()
            f.Terme.Value = 1
            f.Tempo.Value = 300
            For Each Filtre In {True, False}
                File.WriteAllText(Journal, "")
                f.FiltreUni.Checked = Filtre
                f.PlayMidi.PerformClick()
                Dim Limite = DateTime.Now.AddSeconds(15)
                Do Until f.PlayMidi.Enabled OrElse DateTime.Now > Limite
                    Application.DoEvents()
                    Threading.Thread.Sleep(5)
                Loop
                Assert.Equal(If(Filtre, {"0", "1"}, {"0", "1", "2", "3", "4", "5"}), Canaux())
            Next
        Finally
            f.Close()
            Environment.SetEnvironmentVariable("MIDI_STUB_LOG", Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub ExportModèleMidiEcritLesCalques()
        Dim f = Démarrer4Accords()
        Dim Fichier As String = Path.Combine(Path.GetTempPath(), "calques-" & Guid.NewGuid().ToString() & ".mid")
        RépondreFichier(f.SaveFileDialog1, Fichier)
        f.ToolStripMenuItem13.PerformClick()

        Dim Pistes = LireMidi(Fichier)
        Assert.Equal(3, Pistes.Count)
        ' Calque des accords : les notes de C (do, mi, sol) dès le début, sur le canal 16.
        Dim Accords = NotesOn(Pistes(1))
        Assert.All(Accords, Sub(m) Assert.Equal(&H9F, CInt(m.Item2(0))))
        Assert.Equal({0, 4, 7}, Accords.Where(Function(m) m.Item1 = 0).Select(Function(m) m.Item2(1) Mod 12).Distinct().OrderBy(Function(n) n).Select(Function(n) CInt(n)).ToArray())
        Assert.NotEmpty(NotesOn(Pistes(2)))

        ' Une durée vide en ligne 3 : l'erreur est montrée, le fichier texte est fermé avec ce
        ' qui est écrit, et le fichier MIDI n'est pas écrit.
        File.Delete(Fichier)
        f.Grid2.Cell(3, 7).Text = ""
        Dim Messages = Programme.RépondreDialogues("Oui")
        RépondreFichier(f.SaveFileDialog1, Fichier)
        f.ToolStripMenuItem13.PerformClick()
        Assert.Equal(2, Messages.Count)
        Assert.Contains("CréationFichierTexteCalquesMIDI", Messages(0))
        Assert.StartsWith("NomFichier;", File.ReadAllText(Path.Combine(Programme.Appeler(f, "Création_CTemp"), "CalquesMIDI.txt")))
        Assert.False(File.Exists(Fichier))
        f.Close()
    End Sub

End Class
