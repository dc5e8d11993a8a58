' These tests check the secondary windows and menus of the main window: switching language and
' keeping the choice in the registry for the next start, the Quick Blues dialog, the on-screen
' keyboard, the transport bar and the website menu. The keyboard and transport tests point the
' MIDI stub at a temporary file through MIDI_STUB_LOG, look there for the NoteOn, NoteOff and
' SilenceAllNotes lines, then clear the variable. Those two use the default Form1 instance instead
' of Programme.Démarrer, because the keyboard reaches the main window through it. Modal dialogs
' are answered by a timer or by Programme.RépondreDialogues.
Imports System.IO
Imports Microsoft.Win32

' Fenêtres annexes et menus : langues, Quick Blues, clavier, site web.
Public Class FenetresTests

    ''' <summary>
    ''' The language test writes "en" and then "fr" here; Finally writes "fr" back, which the other
    ''' tests expect, as the French "Do" checked first shows.
    ''' </summary>
    Private Const CléLangue As String = "HKEY_CURRENT_USER\Software\CalquesMIDI\HyperArp\Langue"

    ' Textes de l'interface : menu Fichiers, Ouvrir, onglet des gammes, cadre d'écoute, filtre
    ' unisson, étiquette Début et étiquette de durée du premier bloc.
    Private Function Textes(ByVal f As HyperArp.Form1) As String()
        ' Seven texts in a fixed order, compared as a whole with the English and French arrays
        ' below; " Files" keeps its leading space.
        Return {f.FichierToolStripMenuItem.Text, f.OuvrirToolStripMenuItem.Text, f.TabPage1.Text,
                f.GroupBox3.Text, f.FiltreUni.Text, f.Label9.Text,
                CType(Programme.Champ(f, "labelDurée"), List(Of Label))(0).Text}
    End Function

    <Fact>
    Public Sub LanguesTraduisentLesAccordsEtSontGardées()
        Dim f = Programme.Démarrer()
        Try
            Assert.Equal("Do", f.Grid2.Cell(2, 1).Text)
            ' Switching to English retranslates the chord already in the grid, the scales tab and
            ' the key name.
            f.EnglishToolStripMenuItem.PerformClick()
            Assert.Equal("C", f.Grid2.Cell(2, 1).Text)
            Assert.Equal("C", CType(Programme.Champ(f, "TabTons"), List(Of Label))(0).Text)
            Assert.Equal("C Major", f.ComboBox1.Text)
            ' Menus, onglets, cadres, cases et étiquettes passent à l'anglais.
            Assert.Equal({" Files", "Open", "Chord Scales", "Chord Listening", "Unison Filter", "Start", "Length"}, Textes(f))
            Assert.True(f.EnglishToolStripMenuItem.Checked)
            Assert.False(f.FrançaisToolStripMenuItem.Checked)
            ' Changer de langue ne modifie pas le projet : fermer ne demande pas d'enregistrer.
            Dim Questions = Programme.QuestionsEnregistrer
            f.Close()
            Assert.Equal(Questions, Programme.QuestionsEnregistrer)
            ' Closing stores the chosen language under CléLangue.
            Assert.Equal("en", CStr(Registry.GetValue(CléLangue, "Langue", Nothing)))

            ' Au démarrage suivant, le choix gardé est repris.
            f = Programme.Démarrer()
            Assert.True(f.EnglishToolStripMenuItem.Checked)
            Assert.Equal("C", f.Grid2.Cell(2, 1).Text)
            Assert.Equal({" Files", "Open", "Chord Scales", "Chord Listening", "Unison Filter", "Start", "Length"}, Textes(f))
            f.FrançaisToolStripMenuItem.PerformClick()
            Assert.Equal("Do", f.Grid2.Cell(2, 1).Text)
            Assert.Equal({" Fichiers", "Ouvrir", "Gammes d'Accords", "Ecoute des Accords", "Filtre Unisson", "Début", "Durée"}, Textes(f))
            Assert.True(f.FrançaisToolStripMenuItem.Checked)
            Assert.False(f.EnglishToolStripMenuItem.Checked)
            f.Close()
            Assert.Equal("fr", CStr(Registry.GetValue(CléLangue, "Langue", Nothing)))
        Finally
            f.Close()
            ' The registry value and both Harmonie language fields go back to French even if an
            ' assert failed, so the next test does not start in English.
            Registry.SetValue(CléLangue, "Langue", "fr")
            HyperArp.Harmonie.Langue = "fr"
            HyperArp.Harmonie.LangueIHM = "fr"
        End Try
    End Sub

    ' Nouveau > Quick Blues, OK en Mi : douze mesures de blues en Mi, lues par le moteur sur la
    ' plage 1 à 12 ; Annuler (après un autre choix) laisse le projet tel que Nouveau l'a laissé.
    <Fact>
    Public Sub QuickBluesEnMiEcritLeBlues()
        Dim f = Programme.Démarrer()
        Dim Valider As Boolean = True
        ' The asserts right after PerformClick already see the dialog's result, so the dialog is
        ' answered from this Windows Forms timer, whose Tick still runs on the UI thread every 50
        ' ms while the dialog is up.
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each q In Application.OpenForms.OfType(Of HyperArp.QuickBlues)().ToList()
                                   If q.Visible Then
                                       ' Index 3 picks Mi and then OK; with Valider false, index 8
                                       ' is picked and Cancel pressed, to show that the choice is
                                       ' dropped.
                                       q.ComboBox1.SelectedIndex = If(Valider, 3, 8)
                                       If Valider Then q.Button1.PerformClick() Else q.Button2.PerformClick()
                                   End If
                               Next
                           End Sub
        Try
            t.Start()
            f.Quick_Blues.PerformClick()
            Assert.Equal("Mi Majeur", f.ComboBox1.Text)
            Assert.Equal("Do# Mineur", f.ComboBox2.Text)
            ' Bars 1 to 12 hold seven chords and column 13 stays empty; the Récup_Répet2 values
            ' 4,2,2,1,1,1,1 match the seven chords, start with the "4" in row 3 and add up to the
            ' 12 of Terme.
            Assert.Equal({"Mi 7", "", "", "", "La 7", "", "Mi 7", "", "Si 7", "La 7", "Mi 7", "Si 7", ""},
                         Enumerable.Range(1, 13).Select(Function(c) f.Grid2.Cell(2, c).Text).ToArray())
            Assert.Equal("4", f.Grid2.Cell(3, 1).Text)
            Assert.Equal(12D, f.Terme.Value)
            Assert.Equal("4,2,2,1,1,1,1", f.Récup_Répet2)

            ' Cancel leaves what Nouveau had set before the dialog: C major, a single chord and
            ' Terme 1.
            Valider = False
            f.Quick_Blues.PerformClick()
            Assert.Equal("Do Majeur", f.ComboBox1.Text)
            Assert.Equal("Do", f.Grid2.Cell(2, 1).Text)
            Assert.Equal(1, f.Det_NumDerAccord())
            Assert.Equal(1D, f.Terme.Value)
        Finally
            t.Stop()
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ClavierJoueLaToucheCliquéeSurLeCanalEcoute()
        Dim journal As String = Path.GetTempFileName()
        ' The variable is set before the window opens, so every message the stub records goes to
        ' this file.
        Environment.SetEnvironmentVariable("MIDI_STUB_LOG", journal)
        ' Le clavier joint la fenêtre principale par son instance par défaut, comme le programme.
        Dim f = HyperArp.My.MyProject.Forms.Form1
        Try
            f.Show()
            Application.DoEvents()
            ' Listening channel index 2 appears as ch=2 in the log lines.
            f.CanalEcoute.SelectedIndex = 2
            f.MenuKeyBoard.PerformClick()
            Dim c = HyperArp.My.MyProject.Forms.Clavier
            Assert.True(c.Visible)
            ' Do#4 (61) se voit à l'écran au-dessus des touches blanches, et c'est elle qui est
            ' sous la souris.
            Dim Touche = c.Touches.First(Function(x) CInt(x.Tag) = 61)
            Dim Centre As Point = Touche.PointToScreen(New Point(Touche.Width \ 2, Touche.Height \ 2))
            Dim Pixel As New Bitmap(1, 1)
            ' The loop polls for up to 3 seconds until the screen pixel at the key's centre is
            ' black, showing that the black key is drawn above the white ones; copying from the
            ' screen needs a real desktop.
            Dim Fin = Date.Now.AddSeconds(3)
            Do
                Application.DoEvents()
                Using g = Graphics.FromImage(Pixel)
                    g.CopyFromScreen(Centre, Point.Empty, New Size(1, 1))
                End Using
            Loop Until Pixel.GetPixel(0, 0).ToArgb = Color.Black.ToArgb Or Date.Now > Fin
            Assert.Equal(Color.Black.ToArgb, Pixel.GetPixel(0, 0).ToArgb)
            ' Hit testing at the same point must give the black key, not a white key beneath it.
            Dim Cliquée As Label = c.GetChildAtPoint(c.PointToClient(Centre))
            Assert.Same(Touche, Cliquée)
            ' Mouse down must turn the key orange; mouse up turns it black again, and the log must
            ' then hold both the NoteOn and the NoteOff.
            Programme.Appeler(c, "Touche_MouseDown", Cliquée, New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0))
            Assert.Equal(Color.Orange, Touche.BackColor)
            Programme.Appeler(c, "Touche_MouseUp", Cliquée, New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0))
            Dim Lignes = File.ReadAllLines(journal)
            Assert.Contains(Lignes, Function(l) l.StartsWith("NoteOn ch=2 pitch=61 vel="))
            Assert.Contains(Lignes, Function(l) l.StartsWith("NoteOff ch=2 pitch=61"))
            Assert.Equal(Color.Black, Touche.BackColor)
            c.Close()
        Finally
            f.Close()
            ' Clearing the variable sends later stub output back to Console.Out.
            Environment.SetEnvironmentVariable("MIDI_STUB_LOG", Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub BarreTransportJoueEtArrête()
        Dim journal As String = Path.GetTempFileName()
        Environment.SetEnvironmentVariable("MIDI_STUB_LOG", journal)
        Dim f = HyperArp.My.MyProject.Forms.Form1
        Try
            f.Show()
            Application.DoEvents()
            f.MenuTransportBar.PerformClick()
            Dim b = HyperArp.My.MyProject.Forms.Transport
            Assert.True(b.Visible)
            ' Play disables Button1; the loop waits up to 5 seconds for Label1 to get text, which
            ' must be "1", and by then the log must hold a NoteOn.
            b.Button1.PerformClick()
            Assert.False(b.Button1.Enabled)
            Dim Fin = Date.Now.AddSeconds(5)
            While b.Label1.Text = "" And Date.Now < Fin
                Application.DoEvents()
            End While
            Assert.Equal("1", b.Label1.Text)
            Assert.Contains(File.ReadAllLines(journal), Function(l) l.StartsWith("NoteOn"))
            ' Stop enables Button1 again and logs SilenceAllNotes; clicking the menu once more
            ' hides the bar.
            b.Button2.PerformClick()
            Assert.True(b.Button1.Enabled)
            Assert.Contains(File.ReadAllLines(journal), Function(l) l.StartsWith("SilenceAllNotes"))
            f.MenuTransportBar.PerformClick()
            Assert.False(b.Visible)
        Finally
            f.Close()
            Environment.SetEnvironmentVariable("MIDI_STUB_LOG", Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub SiteWebSansNavigateurMontreUnMessage()
        Dim f = Programme.Démarrer()
        ' Exactly one dialog text must be collected here, answered with "Oui", and the main window
        ' must stay shown.
        Dim Textes = Programme.RépondreDialogues("Oui")
        Try
            ' Ici aucun navigateur n'existe : un message, et la fenêtre reste ouverte.
            f.SiteWebToolStripMenuItem.PerformClick()
            Application.DoEvents()
            Assert.Single(Textes)
            Assert.True(f.Visible)
        Finally
            f.Close()
        End Try
    End Sub

End Class
