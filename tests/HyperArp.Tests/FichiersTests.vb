Imports System.IO

' Fichiers > Enregistrer et Ouvrir (projet .zic4).
Public Class FichiersTests

    ' Un projet enregistré puis rouvert après redémarrage revient tel quel : accords, marqueur,
    ' répétitions, réglages de blocs, tempo et motif Perso.
    <Fact>
    Public Sub EnregistrerPuisOuvrir_RendLeProjet()
        Dim Fichier As String = Path.GetTempFileName()
        Dim f = Programme.Démarrer()
        Programme.Appeler(f, "EcritureAccordDsGrid2", "G 7", 3)
        Programme.Appeler(f, "EcritureAccordDsGrid2", "D m7", 6)
        Programme.Appeler(f, "Maj_Répétition")
        f.Grid2.Cell(1, 3).SetFocus()
        f.TMarqueur.Text = "Pont"
        f.EcritureMarqueur()
        f.Tempo.Value = 97
        Programme.Champ(f, "PisteMute")(4).Checked = False
        Programme.Champ(f, "PisteMotif")(9).SelectedIndex = 7
        Programme.Champ(f, "PisteOctave")(20).SelectedIndex = 5
        f.MotifsPerso(1).Cell(2, 3).Text = "*"
        f.MotifsPerso(1).Cell(2, 3).BackColor = HyperArp.Module1.Couleur_Notes
        f.listPIANOROLL(0).ListNotes.Add(New HyperArp.PianoRoll.NotesCCC(60, 16, 8, 100))
        Dim Avant As String = Programme.Appeler(f, "Det_TexteProjet")
        Dim Accord As String = f.Grid2.Cell(2, 3).Text
        ' Enregistrer d'un projet qui a déjà son fichier : pas de boîte de dialogue.
        f.FichierEnreg = Fichier
        f.IndicateurEnreg = True
        f.Enregistrer()
        f.Close()
        ' Comme après un redémarrage : aucune racine d'accord en mémoire.
        For c As Integer = 0 To 60
            HyperArp.Harmonie.TableEventH(c, 1, 1).Racine = ""
        Next

        f = Programme.Démarrer()
        Assert.Equal("", f.Grid2.Cell(2, 3).Text)
        Programme.FixerChamp(f, "FichierEntréSurClic", Fichier)
        Programme.Appeler(f, "Ouvrir2")
        Assert.Equal(Accord, f.Grid2.Cell(2, 3).Text)
        Assert.Equal("Pont", f.Grid2.Cell(1, 3).Text)
        Assert.Equal("g3", HyperArp.Harmonie.TableEventH(3, 1, 1).Racine)
        Assert.Equal("3", f.Grid2.Cell(3, 3).Text)
        Assert.Equal(97D, f.Tempo.Value)
        Assert.False(Programme.Champ(f, "PisteMute")(4).Checked)
        Assert.Equal(7, Programme.Champ(f, "PisteMotif")(9).SelectedIndex)
        Assert.Equal("*", f.MotifsPerso(1).Cell(2, 3).Text)
        Assert.Equal(1, f.listPIANOROLL(0).ListNotes.Count)
        Assert.Equal(Avant, Programme.Appeler(f, "Det_TexteProjet"))
        f.Close()
        File.Delete(Fichier)
    End Sub

    ' Un fichier qui n'est pas un projet (ici une ligne vide, que ReadLine ne peut pas couper) :
    ' le programme montre son message d'erreur puis s'arrête par End. Pour que End n'arrête pas
    ' les tests, l'ouverture se fait dans un processus enfant, qui note les messages montrés.
    <Fact>
    Public Sub OuvrirFichierNonProjet_MessageDuProgramme()
        Dim Note As String = Environment.GetEnvironmentVariable("HYPERARP_NOTE")
        If Note <> "" Then
            Dim f = Programme.Démarrer()
            Dim t As New Timer With {.Interval = 50}
            AddHandler t.Tick, Sub()
                                   For Each m In Application.OpenForms.OfType(Of HyperArp.MessageHV)().ToList()
                                       If m.Visible Then File.AppendAllText(Note, m.PContenuMess & vbLf) : m.Close()
                                   Next
                               End Sub
            t.Start()
            Programme.FixerChamp(f, "FichierEntréSurClic", Note & ".txt")
            Programme.Appeler(f, "Ouvrir2")
            File.AppendAllText(Note, "Ouvrir2 est revenu")
            Return
        End If

        Note = Path.GetTempFileName()
        File.WriteAllText(Note & ".txt", "Liste de courses" & vbLf & vbLf & "pain, lait" & vbLf)
        Dim Info As New ProcessStartInfo("mono", """" & Environment.GetCommandLineArgs()(0) & """ """ & New Uri(GetType(FichiersTests).Assembly.CodeBase).LocalPath &
                                         """ -method HyperArp.Tests.FichiersTests.OuvrirFichierNonProjet_MessageDuProgramme") With {.UseShellExecute = False}
        Info.EnvironmentVariables("HYPERARP_NOTE") = Note
        Using Enfant As Process = Process.Start(Info)
            If Not Enfant.WaitForExit(180000) Then Enfant.Kill()
        End Using
        Dim Notés As String = File.ReadAllText(Note)
        Assert.Contains("Erreur interne : procédure Ouvrir : ", Notés)
        Assert.DoesNotContain("Ouvrir2 est revenu", Notés)
        File.Delete(Note & ".txt")
        File.Delete(Note)
    End Sub

End Class
