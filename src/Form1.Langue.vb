Partial Public Class Form1

    ' Menus Fichiers > Languages et "?" (Aide, Site Web, A propos de, Splash), bouton d'aide
    ' Button32.

    ' Tonalités de ComboBox1 (majeures) et ComboBox2 (relatives mineures), index pour index, dans
    ' l'ordre de Det_TonaMinCours3/4 : Do Majeur (C Major) à l'index 7.
    Public Shared ReadOnly TonsMajFr() As String = {"Do# Majeur", "Fa# Majeur", "Si Majeur", "Mi Majeur", "La Majeur", "Ré Majeur", "Sol Majeur", "Do Majeur", "Fa Majeur", "Sib Majeur", "Mib Majeur", "Lab Majeur"}
    Public Shared ReadOnly TonsMinFr() As String = {"La# Mineur", "Ré# Mineur", "Sol# Mineur", "Do# Mineur", "Fa# Mineur", "Si Mineur", "Mi Mineur", "La Mineur", "Ré Mineur", "Sol Mineur", "Do Mineur", "Fa Mineur"}
    Public Shared ReadOnly TonsMajEn() As String = {"C# Major", "F# Major", "B Major", "E Major", "A Major", "D Major", "G Major", "C Major", "F Major", "Bb Major", "Eb Major", "Ab Major"}
    Public Shared ReadOnly TonsMinEn() As String = {"A# Minor", "D# Minor", "G# Minor", "C# Minor", "F# Minor", "B Minor", "E Minor", "A Minor", "D Minor", "G Minor", "C Minor", "F Minor"}

    Private Sub EnglishToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EnglishToolStripMenuItem.Click
        Choix_Langue("en")
    End Sub

    Private Sub FrançaisToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FrançaisToolStripMenuItem.Click
        Choix_Langue("fr")
    End Sub

    ' Langue des noms d'accords et de l'interface ("fr" : noms latins). Form1_FormClosed la garde
    ' dans le registre (Langue\Langue).
    Private Sub Choix_Langue(ByVal NouvLangue As String)
        Dim I, J, K As Integer
        Dim Inchangé As Boolean = (Det_TexteProjet() = ProjetEnregistré)

        If Langue = NouvLangue Then Exit Sub
        Langue = NouvLangue
        LangueIHM = NouvLangue
        EnglishToolStripMenuItem.Checked = (Langue = "en")
        FrançaisToolStripMenuItem.Checked = (Langue = "fr")

        ' Grille : lignes Accord (2) et Gamme (11) réécrites depuis TableEventH (noms anglais).
        For I = 1 To Grid2.Cols - 1
            If TableEventH(I, 1, 1).Ligne <> -1 Then
                Grid2.Cell(2, I).Text = TradEventHLat(Trim(TableEventH(I, 1, 1).Accord))
                Grid2.Cell(LigneGammeGrid2, I).Text = TradEventHLat(Trim(TableEventH(I, 1, 1).Gamme))
            End If
        Next

        ' Table des tonalités et accords de cadence : la copie traduite S_ est restituée aux
        ' étiquettes par Restit_CoursAcc.
        For I = 0 To UBound(TableCoursAcc)
            For J = 0 To UBound(TableCoursAcc, 2)
                K = J + 7 * I
                If S_TableCoursAcc(I, J) Is Nothing Then S_TableCoursAcc(I, J) = New CoursAcc
                S_TableCoursAcc(I, J).Accord = Trad_Accord(TabTons.Item(K).Text)
                TableCoursAcc(I, J).Accord = Trad_Accord(TableCoursAcc(I, J).Accord)
            Next
        Next
        For I = 0 To 4
            If S_CAD_TableCoursAcc(I) Is Nothing Then S_CAD_TableCoursAcc(I) = New CoursAcc
            S_CAD_TableCoursAcc(I).Accord = Trad_Accord(TabCad.Item(I).Text)
        Next
        For I = 0 To UBound(CAD_TableCoursAcc)
            CAD_TableCoursAcc(I).Accord = Trad_Accord(CAD_TableCoursAcc(I).Accord)
        Next
        Restit_CoursAcc()

        ' Nom de la cadence en cours
        If Trim(Label28.Text) <> "" Then
            If Langue = "en" Then Label28.Text = Trad_NomCadence_FrEn(Label28.Text) Else Label28.Text = Trad_NomCadence_EnFr(Label28.Text)
        End If

        ' Listes des tonalités, sans changer l'index choisi
        For I = 0 To ComboBox1.Items.Count - 1
            If Langue = "en" Then ComboBox1.Items(I) = TonsMajEn(I) Else ComboBox1.Items(I) = TonsMajFr(I)
        Next
        For I = 0 To ComboBox2.Items.Count - 1
            If Langue = "en" Then ComboBox2.Items(I) = TonsMinEn(I) Else ComboBox2.Items(I) = TonsMinFr(I)
        Next

        Traduire_IHM()
        ' Changer de langue ne modifie pas le projet : pas de question d'enregistrement pour cela.
        If Inchangé Then ProjetEnregistré = Det_TexteProjet()
        Refresh()
    End Sub

    ' Textes français du designer des menus, onglets, cadres, boutons et étiquettes que
    ' Traduire_IHM change, gardés à son premier appel (au démarrage).
    Private TextesFr As Dictionary(Of Object, String)

    ' Textes de l'interface dans la langue LangueIHM : au démarrage et à chaque choix de langue.
    Private Sub Traduire_IHM()
        Dim En As New Dictionary(Of Object, String) From {
            {FichierToolStripMenuItem, " Files"}, {NouveauToolStripMenuItem, "New"}, {OuvrirToolStripMenuItem, "Open"},
            {EnregistrerToolStripMenuItem, "Save"}, {EnregistrerSousToolStripMenuItem, "Save as"}, {QuitterToolStripMenuItem, "Quit"},
            {EditionToolStripMenuItem, "Edit"}, {AnnulerToolStripMenuItem, "Undo"}, {CouperToolStripMenuItem, "Cut"},
            {CopierToolStripMenuItem, "Copy"}, {CollerToolStripMenuItem, "Paste"}, {EffacerToolStripMenuItem, "Delete"},
            {CouperToolStripMenuItem1, "Cut"}, {CopierToolStripMenuItem1, "Copy"}, {CollerToolStripMenuItem1, "Paste"},
            {OutilsMenuItem, "Debug tools"}, {AideToolStripMenuItem, "Help"}, {SiteWebToolStripMenuItem, "Web Site"},
            {AuSujetDeToolStripMenuItem, "About "}, {TabPage1, "Chord Scales"}, {TabPage3, "Notes View"},
            {GroupBox5, "  Bass-12                4Notes Voice"}, {GroupBox3, "Chord Listening"}, {GroupBox2, "MIDI Output Choice"},
            {GroupBox1, "Copy of Variations"}, {RadioButton4, "On beats 1 and 3"}, {RadioButton3, "On beat 1"},
            {Bassemoins1, "Bass -12"}, {FiltreUni, "Unison Filter"}, {Label14, "Velocity"}, {Label13, "Channel"},
            {Label12, "Copy"}, {Label9, "Start"}, {Label10, "End"}, {Label48, "Key"}, {Label3, "seconds"},
            {Label2, "Pivot chord"}, {Label80, "New key"}, {Label24, "2nd Chord"}, {Label65, "Substitution"},
            {Label70, "Minor key"}, {Label71, "Diatonic"}, {Label72, "V of Tonic"}, {Label35, "Start mode"},
            {Label36, "Pivot chords"}, {Label40, "Optional"}}
        Dim Fr As Boolean = (LangueIHM = "fr")
        Dim Titres() As String = If(Fr, {"Majeur", "Mineur H", "Mineur M"}, {"Major", "Minor H", "Minor M"})
        Dim i As Integer

        If TextesFr Is Nothing Then TextesFr = En.Keys.ToDictionary(Function(o) o, Function(o) CStr(o.Text))
        For Each o As Object In En.Keys
            o.Text = If(Fr, TextesFr(o), En(o))
        Next

        ' Etiquettes que TONS_Création et BLOCS_création font dans la langue du démarrage.
        For i = 0 To 2
            TabTonsTitreMode(i).Text = Titres(i)
        Next
        For i = 0 To labelNPiste.Count - 1
            labelNPiste(i).Text = If(Fr, "Piste ", "Track ") & Convert.ToString(Det_IndexPisteMidi(i) + 1)
            labelDurée(i).Text = If(Fr, "Durée", "Length")
            labelSouche(i).Text = If(Fr, "Départ", "Start")
            labelRetard(i).Text = If(Fr, "Retard", "Delay")
            PisteRadio1(i).Text = If(Fr, "G", "L")
            PisteRadio3(i).Text = If(Fr, "D", "R")
        Next
    End Sub

    ' Nom d'accord traduit vers la langue en cours (un texte vide reste vide).
    Private Function Trad_Accord(ByVal Accord As String) As String
        If Trim(Accord) = "" Then Return Accord
        If Langue = "en" Then Return Trim(TradAcc_LatAngl2(Trim(Accord))) Else Return Trim(TradAcc_AnglLat(Trim(Accord)))
    End Function

    Private Sub AideToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AideToolStripMenuItem.Click
        Ouvrir_Aide()
    End Sub

    Private Sub Button32_Click(sender As Object, e As EventArgs) Handles Button32.Click
        Ouvrir_Aide()
    End Sub

    ' L'aide est le guide en ligne, dans la langue de l'interface (ToolStripMenuItem3_Click).
    Private Sub Ouvrir_Aide()
        Try
            ToolStripMenuItem3_Click(Nothing, EventArgs.Empty)
        Catch ex As Exception
            Message_Web(ex)
        End Try
    End Sub

    Private Sub SiteWebToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SiteWebToolStripMenuItem.Click
        Try
            If LangueIHM = "fr" Then Button7_Click(sender, e) Else Button9_Click(sender, e)
        Catch ex As Exception
            Message_Web(ex)
        End Try
    End Sub

    ' Sans navigateur l'adresse ne s'ouvre pas : un message, et le programme continue.
    Private Sub Message_Web(ByVal ex As Exception)
        MessageHV.PTypBouton = "OK"
        If LangueIHM = "fr" Then
            MessageHV.PTitre = "Avertissement"
            MessageHV.PContenuMess = "Impossible d'ouvrir la page web." & vbCrLf & "Message  : " & ex.Message
        Else
            MessageHV.PTitre = "Warning"
            MessageHV.PContenuMess = "The web page can't be opened." & vbCrLf & "Message  : " & ex.Message
        End If
        Cacher_FormTransparents()
        MessageHV.ShowDialog()
    End Sub

    Private Sub AuSujetDeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AuSujetDeToolStripMenuItem.Click
        MessageHV.PTypBouton = "OK"
        If LangueIHM = "fr" Then
            MessageHV.PTitre = "A propos de HyperArp"
            MessageHV.PContenuMess = "HyperArp" & vbCrLf & "Version " & Application.ProductVersion
        Else
            MessageHV.PTitre = "About HyperArp"
            MessageHV.PContenuMess = "HyperArp" & vbCrLf & "Version " & Application.ProductVersion
        End If
        Cacher_FormTransparents()
        MessageHV.ShowDialog()
    End Sub

    Private Sub ToolStripMenuItem6_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem6.Click
        Splash.ShowDialog()
    End Sub

End Class
