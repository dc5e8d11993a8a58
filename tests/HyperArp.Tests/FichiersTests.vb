Imports System.IO

' Fichiers > Enregistrer et Ouvrir (projet .zic4).
Public Class FichiersTests

    ' Un projet enregistré puis rouvert après redémarrage revient tel quel : accords, marqueur,
    ' répétitions (celle du dernier accord comprise), racine choisie, réglages de blocs, tempo et
    ' motif Perso.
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
        f.Grid2.Cell(3, 6).SetFocus()
        f.TMarqueur2.Text = "3"
        f.EcritureMarqueur2()
        f.Grid2.Cell(12, 3).SetFocus()
        f.TRacine.SelectedIndex = f.TRacine.Items.IndexOf("b2")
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
        Assert.Equal("b2", HyperArp.Harmonie.TableEventH(3, 1, 1).Racine)
        Assert.Equal("b2", f.Grid2.Cell(12, 3).Text)
        Assert.Equal("3", f.Grid2.Cell(3, 3).Text)
        Assert.Equal("3", f.Grid2.Cell(3, 6).Text)
        Assert.Equal(97D, f.Tempo.Value)
        Assert.False(Programme.Champ(f, "PisteMute")(4).Checked)
        Assert.Equal(7, Programme.Champ(f, "PisteMotif")(9).SelectedIndex)
        Assert.Equal("*", f.MotifsPerso(1).Cell(2, 3).Text)
        Assert.Equal(1, f.listPIANOROLL(0).ListNotes.Count)
        Assert.Equal(Avant, Programme.Appeler(f, "Det_TexteProjet"))
        f.Close()
        File.Delete(Fichier)
    End Sub

    ' Nouveau > Standard après un projet : plus rien de ses accords (variation, racine, annulation),
    ' ni de sa plage ; le fichier enregistré ensuite ne garde aucune variation de l'ancien projet.
    <Fact>
    Public Sub NouveauNeGardeRienDeLAncienProjet()
        Dim f = Programme.Démarrer()
        Try
            Programme.Appeler(f, "EcritureAccordDsGrid2", "G 7", 3)
            Programme.Appeler(f, "ChoixVariationGrid2", 3, 3, 7)
            Programme.Appeler(f, "Maj_Répétition")
            f.Grid2.Cell(3, 3).SetFocus()
            f.TMarqueur2.Text = "2"
            f.EcritureMarqueur2()
            f.Terme.Value = 4
            f.Début.Value = 3

            f.Standard.PerformClick()
            Assert.Equal(1, f.Det_NumDerAccord())
            Assert.Equal(1D, f.Début.Value)
            Assert.Equal(1D, f.Terme.Value)
            Assert.Equal(New HyperArp.Harmonie.EventH With {.Ligne = -1, .Position = "", .Marqueur = "", .Tonalité = "", .Accord = "", .Gamme = "",
                                                            .Mode = "", .Détails = "", .Racine = "", .Répet = ""}, HyperArp.Harmonie.TableEventH(3, 1, 1))
            Assert.Contains("ListMagnetos" & String.Concat(Enumerable.Repeat(",0", 60)), CStr(Programme.Appeler(f, "Det_TexteProjet")))
            f.AnnulerToolStripMenuItem.PerformClick()
            Assert.Equal("", f.Grid2.Cell(2, 3).Text)
        Finally
            f.Close()
        End Try
    End Sub

    ' Quitter (Ctrl+Q) après un changement de racine pose la question de Nouveau et d'Ouvrir :
    ' Annuler reste, Oui enregistre puis quitte ; fermer la fenêtre la pose aussi, Non quitte sans
    ' enregistrer.
    <Fact>
    Public Sub QuitterDemandeDEnregistrer()
        Dim Fichier As String = Path.GetTempFileName()
        Dim f As HyperArp.Form1 = Nothing
        Try
            For Each Réponse As String In {"Cancel", "Yes", "No"}
                If f Is Nothing OrElse f.IsDisposed Then f = Programme.Démarrer()
                f.Grid2.Cell(12, 1).SetFocus()
                f.TRacine.SelectedIndex = f.TRacine.Items.IndexOf(If(Réponse = "No", "d3", "e3"))
                f.FichierEnreg = Fichier
                f.IndicateurEnreg = True
                Programme.QuestionsEnregistrer = 0
                Programme.RéponseEnregistrer = Réponse
                If Réponse = "No" Then f.Close() Else f.QuitterToolStripMenuItem.PerformClick()
                Assert.Equal(1, Programme.QuestionsEnregistrer)
                Assert.Equal(Réponse = "Cancel", f.Visible)
                If Réponse = "Cancel" Then Assert.Equal("", File.ReadAllText(Fichier))
            Next
            Assert.Contains("ListRacines,e3,", File.ReadAllText(Fichier))
        Finally
            Programme.RéponseEnregistrer = "No"
            If f IsNot Nothing Then f.Close()
            File.Delete(Fichier)
        End Try
    End Sub

    ' Un fichier qui n'est pas un projet (ici une ligne vide, que ReadLine ne peut pas couper) :
    ' le programme montre son message d'erreur, refuse le fichier et continue ; un projet s'ouvre
    ' ensuite. L'ouverture se fait dans un processus enfant, qui note ce qu'il voit, pour qu'un
    ' arrêt du programme n'arrête pas les tests.
    <Fact>
    Public Sub OuvrirFichierNonProjet_MessageDuProgramme()
        Dim Note As String = Environment.GetEnvironmentVariable("HYPERARP_NOTE")
        If Note <> "" Then
            Dim f = Programme.Démarrer()
            f.FichierEnreg = Note & ".zic4"
            f.IndicateurEnreg = True
            File.WriteAllText(f.FichierEnreg, "")
            f.Enregistrer()
            Dim t As New Timer With {.Interval = 50}
            AddHandler t.Tick, Sub()
                                   For Each m In Application.OpenForms.OfType(Of HyperArp.MessageHV)().ToList()
                                       If m.Visible Then File.AppendAllText(Note, m.PContenuMess & vbLf) : m.Close()
                                   Next
                               End Sub
            t.Start()
            Programme.FixerChamp(f, "FichierEntréSurClic", Note & ".txt")
            Programme.Appeler(f, "Ouvrir2")
            File.AppendAllText(Note, "Ouvrir2 est revenu, IndicateurEnreg " & f.IndicateurEnreg & vbLf)
            Programme.FixerChamp(f, "FichierEntréSurClic", Note & ".zic4")
            Programme.Appeler(f, "Ouvrir2")
            File.AppendAllText(Note, "Accord " & f.Grid2.Cell(2, 1).Text & vbLf)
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
        Assert.Contains("Ouvrir2 est revenu, IndicateurEnreg False", Notés)
        Assert.Contains("Accord Do", Notés)
        File.Delete(Note & ".txt")
        File.Delete(Note & ".zic4")
        File.Delete(Note)
    End Sub

End Class
