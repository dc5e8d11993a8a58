Imports FlexCell

Partial Public Class Form1

    ' Démarrage : construction des onglets, de Grid2 et des blocs.

    Private THorsZone As New Zone

    ' Accent de chaque division de la mesure ("Fort", "Moyen", "Faible"), selon la métrique.
    Private TAccents As List(Of String)
    ' Mouvements (termes de tempo) et tempo minimal de chacun, en noires par minute.
    Private TMouvements As List(Of String)
    Private TMouvementsTempo As List(Of Integer)

    ' Nombre de mesures de Grid2 (colonnes 1 à 60) et lignes utilisées.
    Private Const NbMesuresGrid2 As Integer = 60
    Private Const LigneMarqueurGrid2 As Integer = 1
    Private Const LigneRépetGrid2 As Integer = 3
    Private Const LigneGammeGrid2 As Integer = 11
    Private Const LigneRacineGrid2 As Integer = 12

    ''' <summary>
    ''' Crée les listes et les polices de la fenêtre avant Form1_Load : toutes les listes déclarées
    ''' sans New dans Form1.vb partent vides ici.
    ''' </summary>
    Public Sub New()

        InitializeComponent()

        TextFont = New Font("Calibri", 9.0!, FontStyle.Bold)
        TitleFont = New Font("Calibri", 11.0!, FontStyle.Bold)

        TCopie = New List(Of TamponCopie)
        TZAnnulation = New List(Of TamponCopie)
        LabelPiano = New List(Of Label)
        LabelPianoMidiIn = New List(Of Label)
        DicoNotes = New Dictionary(Of String, NoteOctaves)
        MotifsPerso = New List(Of Grid)
        Bcopier = New List(Of Button)
        Bcoller = New List(Of Button)

        PistePanel = New List(Of Panel)
        PisteMute = New List(Of CheckBox)
        SelBloc = New List(Of CheckBox)
        SoloBout = New List(Of Button)
        PisteDyn = New List(Of ComboBox)
        PisteDyn2 = New List(Of NumericUpDown)
        labelDyn = New List(Of Label)
        BoutMotif = New List(Of BoutPerso)
        PisteMotif = New List(Of ComboBox)
        labelMotif = New List(Of Label)
        PisteDurée = New List(Of ComboBox)
        labelDurée = New List(Of Label)
        PisteAccent = New List(Of ComboBox)
        labelAccent = New List(Of Label)
        PisteSouche = New List(Of ComboBox)
        labelSouche = New List(Of Label)
        PisteRetard = New List(Of ComboBox)
        labelRetard = New List(Of Label)
        PisteDelay = New List(Of CheckBox)
        labelDelay = New List(Of Label)
        PisteDébut = New List(Of CheckBox)
        labelDébut = New List(Of Label)
        PisteOctave = New List(Of ComboBox)
        labelOctave = New List(Of Label)
        PistePRG = New List(Of ComboBox)
        labelPRG = New List(Of Label)
        PisteRadio1 = New List(Of RadioButton)
        PisteRadio2 = New List(Of RadioButton)
        PisteRadio3 = New List(Of RadioButton)
        PistePan = New List(Of GroupBox)
        labelNPiste = New List(Of Label)
        NomduSon = New List(Of TextBox)
        AffNomduSon = New List(Of Label)

        TabTonsDegrés = New List(Of Label)
        TabTonsVDegrés = New List(Of Label)
        TabTons = New List(Of Label)
        TabTonsVoisins = New List(Of Label)
        TabTonsVoisinsMarq = New List(Of CheckBox)
        TabTonsTitreMode = New List(Of Label)
        TabTonsVTitreMode = New List(Of Label)
        TabCadDegrés = New List(Of Label)
        TabCad = New List(Of Label)
        TabBluesDegrés = New List(Of Label)
        TabBluesNMesures = New List(Of Label)
        TabBlues = New List(Of Label)
        BoutZone = New List(Of Button)

        SortieMidi = New List(Of Midi.OutputDevice)
        EntréeMidi = New List(Of Midi.InputDevice)
        Exception = New List(Of Midi.DeviceException)
        ListNumMes = New List(Of String)
        DicoAccords = New Dictionary(Of String, String)
        ListAccords = New List(Of String)
        ListGammes = New List(Of String)
        ListMesures = New List(Of String)
        ClipEdit = New List(Of Harmonie.EventH)
        ClipAnnuler = New List(Of ClipAcc)
        TabGammesCom = New List(Of List(Of String))
        GammesCom = New List(Of String)
        LGamMaj = New List(Of String)
        LGamMinH = New List(Of String)
        LGamMinM = New List(Of String)
        LGamMajH = New List(Of String)
        LGamPentaMin = New List(Of String)
        LGamBlues = New List(Of String)
        LCaractLigne = New List(Of StandLigne)
        listPIANOROLL = New List(Of PianoRoll)
        PIANOROLLChargé = New List(Of Boolean)
        PIANOROLLNPiste = New List(Of Integer)
        LabSubsti = New List(Of Label)
        LabModulat = New List(Of Label)
        RadioModulat = New List(Of RadioButton)
        Transitions = New List(Of Transit)
        DicPiano = New Dictionary(Of String, Boolean)
        ' Racines possibles d'un accord (ligne 12 de Grid2) : les notes de c-2 à g8, dans l'ordre.
        TRacine2 = New List(Of String)(Harmonie.ListNotesd)
        TRacine.Items.AddRange(TRacine2.ToArray())

        TAccents = New List(Of String)
        TMouvements = New List(Of String)
        TMouvementsTempo = New List(Of Integer)

    End Sub

#Region "Onglet Gammes d'Accords"

    ''' <summary>
    ''' Onglet "Gammes d'Accords" : titres des trois modes, degrés I à VII et les 21 étiquettes
    ''' d'accords (TabTons 0-6 Majeur, 7-13 Mineur harmonique, 14-20 Mineur mélodique), puis les
    ''' listes de tonalités (ComboBox1/2) et de types d'accords (ComboBox23).
    ''' </summary>
    Private Sub TONS_Création()
        Dim i, Ligne, Col As Integer
        Dim Titres() As String
        Dim Degrés() As String = {"I", "II", "III", "IV", "V", "VI", "VII"}
        Const X0 As Integer = 100
        Const LargeurCase As Integer = 62
        Const HauteurCase As Integer = 48
        Const YDegrés As Integer = 40
        Const YTons As Integer = 64

        If LangueIHM = "fr" Then
            Titres = {"Majeur", "Mineur H", "Mineur M"}
        Else
            Titres = {"Major", "Minor H", "Minor M"}
        End If

        For Ligne = 0 To 2
            TabTonsTitreMode.Add(New Label)
            Panel8.Controls.Add(TabTonsTitreMode(Ligne))
            TabTonsTitreMode(Ligne).Location = New Point(8, YTons + Ligne * (HauteurCase + 8))
            TabTonsTitreMode(Ligne).Size = New Size(X0 - 14, HauteurCase)
            TabTonsTitreMode(Ligne).Font = New Font("Calibri", 10, FontStyle.Bold)
            TabTonsTitreMode(Ligne).TextAlign = ContentAlignment.MiddleLeft
            TabTonsTitreMode(Ligne).BackColor = Color.Transparent
            TabTonsTitreMode(Ligne).Text = Titres(Ligne)
        Next

        For Col = 0 To 6
            TabTonsDegrés.Add(New Label)
            Panel8.Controls.Add(TabTonsDegrés(Col))
            TabTonsDegrés(Col).Location = New Point(X0 + Col * LargeurCase, YDegrés)
            TabTonsDegrés(Col).Size = New Size(LargeurCase - 4, 20)
            TabTonsDegrés(Col).Font = New Font("Calibri", 10, FontStyle.Bold)
            TabTonsDegrés(Col).TextAlign = ContentAlignment.MiddleCenter
            TabTonsDegrés(Col).BackColor = Color.Gold
            TabTonsDegrés(Col).ForeColor = Color.Black
            TabTonsDegrés(Col).BorderStyle = BorderStyle.FixedSingle
            TabTonsDegrés(Col).Tag = Col
            TabTonsDegrés(Col).Text = Degrés(Col)
        Next

        ' Etiquette i : ligne i \ 7, colonne i Mod 7 ; le Tag garde i pour les gestionnaires.
        For i = 0 To 20
            Ligne = i \ 7
            Col = i Mod 7
            TabTons.Add(New Label)
            Panel8.Controls.Add(TabTons(i))
            TabTons(i).Location = New Point(X0 + Col * LargeurCase, YTons + Ligne * (HauteurCase + 8))
            TabTons(i).Size = New Size(LargeurCase - 4, HauteurCase)
            TabTons(i).Font = New Font("Calibri", 10, FontStyle.Bold)
            TabTons(i).TextAlign = ContentAlignment.MiddleCenter
            TabTons(i).BorderStyle = BorderStyle.FixedSingle
            If Ligne = 0 Then
                TabTons(i).BackColor = Couleur_Accord_Majeur
            Else
                TabTons(i).BackColor = Couleur_Accord_Mineur
            End If
            TabTons(i).ForeColor = Color.Black
            TabTons(i).AllowDrop = False
            TabTons(i).Tag = i
            AddHandler TabTons(i).MouseDown, AddressOf TabTons_MouseDown
            AddHandler TabTons(i).MouseUp, AddressOf TabTons_MouseUp
        Next

        ' Type d'accords de la table : l'index suit ChoixTypeAccord (0 à 3).
        ComboBox23.Items.Clear()
        ComboBox23.Items.Add(Menu3notes.Text)
        ComboBox23.Items.Add(Menu4Notes.Text)
        ComboBox23.Items.Add(MenuNotes9.Text)
        ComboBox23.Items.Add(MenuNotes11.Text)
        ComboBox23.SelectedIndex = 0
        AddHandler ComboBox23.SelectedIndexChanged, AddressOf ComboBox23_SelectedIndexChanged

        ' Tonalités majeures et relatives mineures, index pour index ; Do majeur à l'index 7.
        ' Pendant le chargement, ComboBox1_SelectedIndexChanged_1 remplit la table en Do.
        ComboBox1.Items.Clear()
        ComboBox2.Items.Clear()
        If Langue = "en" Then
            ComboBox1.Items.AddRange(TonsMajEn)
            ComboBox2.Items.AddRange(TonsMinEn)
        Else
            ComboBox1.Items.AddRange(TonsMajFr)
            ComboBox2.Items.AddRange(TonsMinFr)
        End If
        ComboBox1.SelectedIndex = 7
        ComboBox2.SelectedIndex = 7

    End Sub

    ''' <summary>
    ''' Clic sur une étiquette d'accord de la table des tonalités. Gauche : sélection et
    ''' glisser-déposer vers Grid2 ; Ctrl + gauche : écoute ; droit : marquage en rouge et menu
    ''' ContextMenuStrip1 ; milieu : origine de l'accord.
    ''' </summary>
    Private Sub TabTons_MouseDown(sender As Object, e As MouseEventArgs)
        Dim s As Label = sender
        Dim i As Integer = Val(s.Tag)
        Dim Ligne As Integer = Det_LigneTableGlobale(i)
        Dim Degré As Integer = Det_IndexDegré2(i)
        Dim Tona As String
        Dim Nom As String
        Dim DicoModes() As String

        LabelCours = Degré

        Select Case Ligne
            Case 0
                OrigineAccord = Harmonie.Modes.Majeur
            Case 1
                OrigineAccord = Harmonie.Modes.MineurH
            Case 2
                OrigineAccord = Harmonie.Modes.MineurM
        End Select

        ' Tonalité : la majeure en cours ; gamme : la majeure, ou la relative mineure harmonique
        ' ou mélodique, lue sur ComboBox2 comme pour les cadences. Les noms sont gardés en anglais
        ' ("C Maj", "A MinH"), comme ForçageAccordBase.
        Nom = Trim(ComboBox1.Text)
        If Langue = "fr" Then Nom = TradAcc_LatAngl(Trim(ComboBox1.Text))
        DicoModes = Split(Trim(Nom), " ")
        Tona = DicoModes(0)
        Entrée_Tonalité = Trim(Tona & " Maj")
        If Ligne = 0 Then
            Entrée_Gamme = Entrée_Tonalité
        Else
            Nom = Trim(ComboBox2.Text)
            If Langue = "fr" Then Nom = TradAcc_LatAngl(Trim(ComboBox2.Text))
            DicoModes = Split(Trim(Nom), " ")
            If Ligne = 1 Then
                Entrée_Gamme = Trim(DicoModes(0) & " MinH")
            Else
                Entrée_Gamme = Trim(DicoModes(0) & " MinM")
            End If
        End If
        Entrée_Mode = Entrée_Gamme

        If Trim(TabTons(i).Text) = "" Or Trim(TabTons(i).Text) = "___" Then Exit Sub
        Maj_AccordTons(i)

        If e.Button = MouseButtons.Right Then
            ' L'étiquette marquée en rouge est celle que traitent les menus Octave et Etendre.
            RAZ_CouleurMarquée()
            TabTons(i).BackColor = Color.Red
            TabTons(i).ForeColor = Color.Yellow
            If Ligne >= 0 And Degré >= 0 Then TableCoursAcc(Ligne, Degré).Marqué = True
            AccordMarqué = Trim(TabTons(i).Text)
            Entrée_Accord = AccordMarqué
            Maj_TousAccordsMnContext1(i)
            Accord1.Text = Trim(TabTons(i).Text)
            ContextMenuStrip1.Show(s, e.Location)
            Exit Sub
        End If

        If e.Button = MouseButtons.Left And My.Computer.Keyboard.CtrlKeyDown = True Then
            If Me.ComboMidiOut.Items.Count > 0 Then
                JouerAccord(Trim(TabTons(i).Text))
            End If
            Exit Sub
        End If

        If e.Button = MouseButtons.Middle Then
            AfficherAccordSource(Trim(TabTons(i).Text))
            Exit Sub
        End If

        If e.Button = MouseButtons.Left And My.Computer.Keyboard.AltKeyDown = False And My.Computer.Keyboard.ShiftKeyDown = False Then
            Maj_Sélection(i)
            Entrée_Accord = Trim(TabTons(i).Text)
            TabTons(i).DoDragDrop(TabTons(i).Text, DragDropEffects.Copy Or DragDropEffects.Move)
        End If

    End Sub

    ''' <summary>
    ''' Onglet "Vue Notes" : Grid7 est construite (en-têtes des voix, racine, accord, marqueur,
    ''' tonalité, mode, gamme) par Maj_VueNotes.
    ''' </summary>
    Private Sub CréationTabAccords()
        Maj_VueNotes()
    End Sub

#End Region

#Region "Onglets Substitutions et Modulations"

    ''' <summary>
    ''' Les quatre cases de l'onglet Substitutions, dans l'ordre de Maj_Substitutions : 0 ton
    ''' mineur, 1 et 2 diatoniques, 3 V de tonique.
    ''' </summary>
    Private Sub SUBSTITUTION_CREATION()
        Dim i As Integer

        LabSubsti.Clear()
        LabSubsti.Add(Label46)
        LabSubsti.Add(Label47)
        LabSubsti.Add(Label49)
        LabSubsti.Add(Label39)
        ReDim EventhSubsti(3)

        For i = 0 To 3
            LabSubsti(i).Tag = i
            LabSubsti(i).Text = "---"
        Next
        Label67.Text = ""
        Label73.Text = ""

    End Sub

    ''' <summary>
    ''' Onglet Modulations : Grid5 (colonne 0 les tonalités voisines, colonnes 1 à 7 leurs accords,
    ''' lignes 0 et 1 d'en-tête, puis une ligne par tonalité écrite par Maj_Total), les quatre cases
    ''' LabModulat (pivot, 2e accord, cadence) et leurs boutons radio.
    ''' </summary>
    Private Sub MODULATION_CREATION()
        Dim i As Integer
        Dim Degrés() As String = {"I", "II", "III", "IV", "V", "VI", "VII"}

        Grid5.AutoRedraw = False
        Grid5.Rows = 10
        Grid5.Cols = 8
        Grid5.Column(0).Width = 90
        For i = 1 To 7
            Grid5.Column(i).Width = 64
            Grid5.Column(i).Alignment = AlignmentEnum.CenterCenter
        Next
        For i = 0 To Grid5.Rows - 1
            Grid5.Row(i).Height = 20
        Next
        If LangueIHM = "fr" Then
            Grid5.Cell(0, 0).Text = "Tonalités"
        Else
            Grid5.Cell(0, 0).Text = "Keys"
        End If
        For i = 1 To 7
            Grid5.Cell(1, i).Text = Degrés(i - 1)
            Grid5.Cell(1, i).BackColor = Color.Gold
        Next
        For i = 0 To Grid5.Cols - 1
            Grid5.Cell(0, i).Locked = True
            Grid5.Cell(1, i).Locked = True
        Next
        Grid5.AutoRedraw = True
        EffacerTonVoisins()
        AddHandler Grid5.MouseDown, AddressOf Grid5_MouseDown

        ' Types d'accords des tonalités voisines : Maj_TonsVoisins lit SelectedIndex + 3 notes.
        ComboBox9.Items.Clear()
        ComboBox9.Items.Add(Menu3notes.Text)
        ComboBox9.Items.Add(Menu4Notes.Text)
        ComboBox9.SelectedIndex = 0

        LabModulat.Clear()
        LabModulat.Add(Label4)
        LabModulat.Add(Label34)
        LabModulat.Add(Label7)
        LabModulat.Add(Label200)

        RadioModulat.Clear()
        For i = 0 To 3
            LabModulat(i).Tag = i
            LabModulat(i).Text = "---"
            LabModulat(i).Visible = True

            RadioModulat.Add(New RadioButton)
            SplitContainer8.Panel2.Controls.Add(RadioModulat(i))
            RadioModulat(i).Size = New Size(16, 16)
            RadioModulat(i).Location = New Point(LabModulat(i).Left, LabModulat(i).Bottom + 2)
            RadioModulat(i).Tag = i
            RadioModulat(i).BackColor = Color.Transparent
        Next
        RadioModulat(0).Checked = True
        ligneModulat = 1
        Label79.Text = ""

    End Sub

#End Region

#Region "Onglet Progressions (cadences)"

    ''' <summary>
    ''' Onglet Progressions : cinq degrés (TabCadDegrés) au-dessus de cinq accords (TabCad), et
    ''' les listes des cadences majeures (ComboBox3), mineures (ComboBox4) et du type d'accords
    ''' (ComboBox6).
    ''' </summary>
    Private Sub CAD_Création()
        Dim i As Integer
        Const X0 As Integer = 30
        Const Largeur As Integer = 96
        Const YDegrés As Integer = 95
        Const YAccords As Integer = 120

        For i = 0 To 4
            TabCadDegrés.Add(New Label)
            Panel4.Controls.Add(TabCadDegrés(i))
            TabCadDegrés(i).Location = New Point(X0 + i * (Largeur + 6), YDegrés)
            TabCadDegrés(i).Size = New Size(Largeur, 22)
            TabCadDegrés(i).Font = New Font("Calibri", 10, FontStyle.Bold)
            TabCadDegrés(i).TextAlign = ContentAlignment.MiddleCenter
            TabCadDegrés(i).BorderStyle = BorderStyle.FixedSingle
            TabCadDegrés(i).BackColor = Color.Gold
            TabCadDegrés(i).ForeColor = Color.Black
            TabCadDegrés(i).Tag = i

            TabCad.Add(New Label)
            Panel4.Controls.Add(TabCad(i))
            TabCad(i).Location = New Point(X0 + i * (Largeur + 6), YAccords)
            TabCad(i).Size = New Size(Largeur, 60)
            TabCad(i).Font = New Font("Calibri", 12, FontStyle.Bold)
            TabCad(i).TextAlign = ContentAlignment.MiddleCenter
            TabCad(i).BorderStyle = BorderStyle.FixedSingle
            TabCad(i).BackColor = Couleur_Accord_Majeur
            TabCad(i).ForeColor = Color.Black
            TabCad(i).Tag = i
            AddHandler TabCad(i).MouseDown, AddressOf TabCad_MouseDown
            AddHandler TabCad(i).MouseUp, AddressOf TabCad_MouseUp
        Next

        ComboBox3.Items.Clear()
        ComboBox4.Items.Clear()
        If LangueIHM = "fr" Then
            ComboBox3.Items.AddRange(New Object() {"Anatole", "Forme2", "Forme3", "Complète", "2-5-1", "Demi", "Parfaite", "Plagale", "Plagale2",
                                                   "Rompue", "Rompue2", "Rompue3", "Modale", "Modale2", "Modale3", "Napolitaine"})
            ComboBox4.Items.AddRange(New Object() {"Anatole Min", "Pseudo 2-5-1", "Plagale Min", "Hispanique"})
        Else
            ComboBox3.Items.AddRange(New Object() {"Anatole", "Forme2", "Forme3", "Complete", "2-5-1", "Half", "Perfect", "Plagal", "Plagal2",
                                                   "Broken", "Broken2", "Broken3", "Modal", "Modal2", "Modal3", "Napolitan"})
            ComboBox4.Items.AddRange(New Object() {"Anatole Min", "Pseudo 2-5-1", "Minor Plagal", "Hispanic"})
        End If
        ComboBox6.Items.Clear()
        ComboBox6.Items.Add(Menu3notes.Text)
        ComboBox6.Items.Add(Menu4Notes.Text)

        AddHandler ComboBox3.SelectedIndexChanged, AddressOf ComboBox3_SelectedIndexChanged_1
        AddHandler ComboBox4.SelectedIndexChanged, AddressOf ComboBox4_SelectedIndexChanged_1
        AddHandler ComboBox6.SelectedIndexChanged, AddressOf ComboBox6_SelectedIndexChanged_1
        AddHandler ComboBox3.KeyDown, AddressOf ComboBox3_KeyDown
        AddHandler ComboBox4.KeyDown, AddressOf ComboBox4_KeyDown
        AddHandler ComboBox6.KeyDown, AddressOf ComboBox6_KeyDown

    End Sub

    ''' <summary>
    ''' Première cadence affichée : accords de 3 notes, première cadence majeure. Appelée après
    ''' EnChargement = False, les gestionnaires des listes remplissent TabCad.
    ''' </summary>
    Private Sub CAD_Construction()

        CAD_Maj_TableCoursAccInit()
        ComboBox6.SelectedIndex = 0
        ComboBox3.SelectedIndex = 0

    End Sub

#End Region

#Region "Grid2"

    ''' <summary>
    ''' Accents des divisions de la mesure (2 divisions par noire en x/4, 1 par croche en x/8) :
    ''' premier temps "Fort", temps 3 de 4/4 "Moyen", le reste "Faible". Met aussi Numérateur,
    ''' Dénominateur et l'étiquette Métrique (lue par le moteur).
    ''' </summary>
    Private Sub Maj_TAccents(ByVal Métrique As String)
        Dim Sig() As String
        Dim i, NbDiv, DivParTemps As Integer

        If Trim(Métrique) = "" Then Métrique = "4/4"
        Sig = Split(Trim(Métrique), "/")
        Numérateur = Val(Sig(0))
        If UBound(Sig) >= 1 Then Dénominateur = Val(Sig(1)) Else Dénominateur = 4
        If Numérateur <= 0 Then Numérateur = 4
        If Dénominateur <= 0 Then Dénominateur = 4
        Me.Métrique.Text = Trim(Numérateur & "/" & Dénominateur)

        NbDiv = Det_NbDivisionMesure()
        If Dénominateur = 4 Then DivParTemps = 2 Else DivParTemps = 3

        TAccents.Clear()
        For i = 0 To NbDiv - 1
            If i = 0 Then
                TAccents.Add("Fort")
            ElseIf Dénominateur = 4 And Numérateur = 4 And i = 2 * DivParTemps Then
                TAccents.Add("Moyen")
            ElseIf i Mod DivParTemps = 0 Then
                TAccents.Add("Faible")
            Else
                TAccents.Add("")
            End If
        Next

    End Sub

    ''' <summary>
    ''' Termes de tempo et leur tempo minimal, qui bornent Tempo ; l'infobulle de Tempo montre le
    ''' terme en cours.
    ''' </summary>
    Private Sub Maj_TMouvements()
        Dim Noms() As String = {"Grave", "Largo", "Adagio", "Andante", "Moderato", "Allegro", "Presto", "Prestissimo"}
        Dim Tempos() As Integer = {20, 40, 66, 76, 108, 120, 168, 200}
        Dim i As Integer

        TMouvements.Clear()
        TMouvementsTempo.Clear()
        For i = 0 To UBound(Noms)
            TMouvements.Add(Noms(i))
            TMouvementsTempo.Add(Tempos(i))
        Next

        ' Le tempo va du plus lent des mouvements à 300.
        Tempo.Minimum = TMouvementsTempo(0)
        Tempo.Maximum = 300

        Dim Mvt As String = TMouvements(0)
        For i = 0 To TMouvementsTempo.Count - 1
            If Tempo.Value >= TMouvementsTempo(i) Then Mvt = TMouvements(i)
        Next
        ToolTip1.SetToolTip(Tempo, Mvt)

    End Sub

    ''' <summary>
    ''' Construit Grid2 : ligne 0 les numéros de colonne 1 à 60, ligne 1 marqueur, ligne
    ''' LigneAccords (2) accord, ligne 3 répétitions, lignes 4 à 10 variations 1 à 7, ligne 11
    ''' gamme, ligne 12 racine. La colonne 0 porte les titres.
    ''' </summary>
    Private Sub Construction(ByVal Métrique As String, ByVal LigneAccords As Integer)
        Dim i As Integer

        Grid2.AutoRedraw = False

        Grid2.Rows = LigneRacineGrid2 + 1
        Grid2.Cols = NbMesuresGrid2 + 1

        For i = 0 To Grid2.Rows - 1
            Grid2.Row(i).Height = 20
        Next
        For i = LigneRépetGrid2 + 1 To LigneGammeGrid2 - 1
            Grid2.Row(i).Height = 10
        Next
        Grid2.Row(LigneAccords).Height = 28

        Grid2.Column(0).Width = 70
        Largeur_ZoomGrid2 = 90
        For i = 1 To Grid2.Cols - 1
            Grid2.Column(i).Width = Largeur_ZoomGrid2
        Next

        ' Ligne 0 : numéros de colonne, sur fond beige, verrouillés.
        For i = 0 To Grid2.Cols - 1
            If i > 0 Then Grid2.Cell(0, i).Text = Convert.ToString(i)
            Grid2.Cell(0, i).BackColor = Color.Beige
            Grid2.Cell(0, i).ForeColor = Color.Black
            Grid2.Cell(0, i).Alignment = AlignmentEnum.CenterCenter
            Grid2.Cell(0, i).Locked = True
        Next

        ' Colonne 0 : titres des lignes.
        If LangueIHM = "fr" Then
            Grid2.Cell(0, 0).Text = Trim(Métrique)
            Grid2.Cell(LigneMarqueurGrid2, 0).Text = "Marqueur"
            Grid2.Cell(LigneAccords, 0).Text = "Accord"
            Grid2.Cell(LigneRépetGrid2, 0).Text = "Répét."
            Grid2.Cell(LigneGammeGrid2, 0).Text = "Gamme"
            Grid2.Cell(LigneRacineGrid2, 0).Text = "Racine"
        Else
            Grid2.Cell(0, 0).Text = Trim(Métrique)
            Grid2.Cell(LigneMarqueurGrid2, 0).Text = "Marker"
            Grid2.Cell(LigneAccords, 0).Text = "Chord"
            Grid2.Cell(LigneRépetGrid2, 0).Text = "Repeat"
            Grid2.Cell(LigneGammeGrid2, 0).Text = "Scale"
            Grid2.Cell(LigneRacineGrid2, 0).Text = "Root"
        End If
        For i = 1 To Grid2.Rows - 1
            Grid2.Cell(i, 0).BackColor = Color.Beige
            Grid2.Cell(i, 0).Locked = True
        Next
        ' Lignes 4 à 10 : variations 1 à 7 (ChoixVariationGrid2 colorie celle de chaque colonne).
        For i = LigneRépetGrid2 + 1 To LigneGammeGrid2 - 1
            Grid2.Cell(i, 0).Text = "Var " & Convert.ToString(i - LigneRépetGrid2)
            Grid2.Cell(i, 0).Font = New Font("Verdana", 6.0!, FontStyle.Regular)
            Grid2.Cell(i, 0).BackColor = TabCoulMagneto(i - LigneRépetGrid2 - 1)
        Next

        ' Ligne des accords en gras et centrée ; répétitions, gammes et racines centrées.
        For i = 1 To Grid2.Cols - 1
            Grid2.Cell(LigneAccords, i).Font = New Font("Verdana", 9.75!, FontStyle.Bold)
            Grid2.Cell(LigneAccords, i).Alignment = AlignmentEnum.CenterCenter
            Grid2.Cell(LigneRépetGrid2, i).Alignment = AlignmentEnum.CenterCenter
            Grid2.Cell(LigneGammeGrid2, i).Alignment = AlignmentEnum.CenterCenter
            Grid2.Cell(LigneRacineGrid2, i).Alignment = AlignmentEnum.CenterCenter
        Next

        Début.Maximum = NbMesuresGrid2
        Terme.Maximum = NbMesuresGrid2

        Grid2.LeftCol = 1
        Grid2.AutoRedraw = True
        Grid2.Refresh()

    End Sub

#End Region

#Region "Valeurs et couleurs de départ"

    ''' <summary>
    ''' Intervalles (demi-tons depuis la tonique) des gammes utilisées pour les arpèges.
    ''' </summary>
    Private Sub Maj_LGam()
        LGamMaj.Clear()
        LGamMaj.AddRange({"0", "2", "4", "5", "7", "9", "11"})
        LGamMinH.Clear()
        LGamMinH.AddRange({"0", "2", "3", "5", "7", "8", "11"})
        LGamMinM.Clear()
        LGamMinM.AddRange({"0", "2", "3", "5", "7", "9", "11"})
        LGamMajH.Clear()
        LGamMajH.AddRange({"0", "2", "4", "5", "7", "8", "11"})
        LGamPentaMin.Clear()
        LGamPentaMin.AddRange({"0", "3", "5", "7", "10"})
        LGamBlues.Clear()
        LGamBlues.AddRange({"0", "3", "5", "6", "7", "10"})
    End Sub

    ''' <summary>
    ''' Etat "nouveau fichier" : aucun projet enregistré, table des événements harmoniques vide.
    ''' </summary>
    Private Sub Init_Fichier()
        EffacerTableEventH()
    End Sub

    ''' <summary>
    ''' Couleurs des zones 0 à 12 (TZone) et de la zone hors zone.
    ''' </summary>
    Private Sub MajTabCoulZone()
        TabCoulZone(0) = Color.LightSkyBlue
        TabCoulZone(1) = Color.LightGreen
        TabCoulZone(2) = Color.Khaki
        TabCoulZone(3) = Color.LightSalmon
        TabCoulZone(4) = Color.Plum
        TabCoulZone(5) = Color.PaleTurquoise
        TabCoulZone(6) = Color.Wheat
        TabCoulZone(7) = Color.LightPink
        TabCoulZone(8) = Color.PaleGreen
        TabCoulZone(9) = Color.LightSteelBlue
        TabCoulZone(10) = Color.NavajoWhite
        TabCoulZone(11) = Color.Thistle
        TabCoulZone(12) = Color.LightGoldenrodYellow
        TabCoulHorsZone = Color.White
    End Sub

    ''' <summary>
    ''' Couleurs des onglets et des blocs des Variations 1 à 7.
    ''' </summary>
    Private Sub MajTabCoulVariations()
        TabCoulMagneto(0) = Color.Beige
        TabCoulMagneto(1) = Color.FromArgb(214, 234, 248)
        TabCoulMagneto(2) = Color.FromArgb(213, 245, 227)
        TabCoulMagneto(3) = Color.FromArgb(252, 243, 207)
        TabCoulMagneto(4) = Color.FromArgb(250, 219, 216)
        TabCoulMagneto(5) = Color.FromArgb(232, 218, 239)
        TabCoulMagneto(6) = Color.FromArgb(209, 242, 235)
    End Sub

    ''' <summary>
    ''' Tessiture sur deux octaves (24 cases, notes sans octave de TabNotes), sans note d'accord.
    ''' </summary>
    Private Sub Init_Tessiture()
        Dim t As Integer
        ReDim Tessiture(23)
        For t = 0 To 23
            Tessiture(t) = New CaractNote
            Tessiture(t).NoteTessiture = TabNotes(t Mod 12)
            Tessiture(t).NoteAccord = ""
        Next
    End Sub

    ''' <summary>
    ''' Durée en secondes des mesures Début à Terme au tempo en cours (Tempo en noires par minute).
    ''' </summary>
    Private Function Calcul_Durée() As String
        Dim NbMesures As Integer
        Dim NoiresParMesure As Double
        Dim Secondes As Double

        If Numérateur <= 0 Or Dénominateur <= 0 Or Tempo.Value <= 0 Then Return "0"
        NbMesures = CInt(Terme.Value - Début.Value + 1)
        If NbMesures < 0 Then NbMesures = 0
        NoiresParMesure = Numérateur * 4 / Dénominateur
        Secondes = NbMesures * NoiresParMesure * 60 / Tempo.Value
        Return Convert.ToString(CInt(Math.Round(Secondes)))
    End Function

    ''' <summary>
    ''' Essai de la sortie MIDI choisie : elle est ouverte ; en cas d'échec un avertissement est
    ''' montré et le programme continue sans sortie.
    ''' </summary>
    Private Sub TestInterfaceMIDI2()
        Exist_MIDIout = False
        If ComboMidiOut.Items.Count = 0 Then Exit Sub
        Try
            If SortieMidi(ChoixSortieMidi).IsOpen = False Then SortieMidi(ChoixSortieMidi).Open()
            Exist_MIDIout = True
        Catch ex As System.Exception
            If LangueIHM = "fr" Then
                MessageHV.PTitre = "Avertissement"
                MessageHV.PContenuMess = "La sortie MIDI '" & Trim(ComboMidiOut.Text) & "' ne peut pas être ouverte." & vbCrLf & "Message  : " & ex.Message
            Else
                MessageHV.PTitre = "Warning"
                MessageHV.PContenuMess = "The MIDI output '" & Trim(ComboMidiOut.Text) & "' can't be opened." & vbCrLf & "Message  : " & ex.Message
            End If
            MessageHV.PTypBouton = "OK"
            Cacher_FormTransparents()
            MessageHV.ShowDialog()
        End Try
    End Sub

    ''' <summary>
    ''' Valeurs de départ du tempo (120), des voies 4Notes / Basse -12 et des 42 blocs : motif ArpMotif 1, croche, sans accent, départ 1, sans
    ''' retard ni delay, transposition +7, dynamique 95 (début 90), programme 0, panoramique au
    ''' centre, bloc actif.
    ''' </summary>
    Private Sub INIT_Pistes()
        Dim i As Integer

        ' Voies des options "4Notes" (ComboBox11) et "Basse -12" (ComboBox12) : la 1re note.
        ComboBox11.SelectedIndex = 0
        ComboBox12.SelectedIndex = 0

        Tempo.Value = 120

        SoloCours2 = False
        PisteSolo = -1
        PisteSolo2 = -1
        For i = 0 To PistePanel.Count - 1
            PisteMute(i).Checked = True
            SelBloc(i).Checked = True
            SoloBout(i).BackColor = Color.Beige
            NomduSon(i).Text = ""
            AffNomduSon(i).Text = ""
            PisteMotif(i).SelectedIndex = 0
            BoutMotif(i).Text = "ArpMotif1"
            PisteDurée(i).SelectedIndex = 3
            PisteAccent(i).SelectedIndex = 0
            PisteSouche(i).SelectedIndex = 0
            PisteRetard(i).SelectedIndex = 0
            PisteDelay(i).Checked = False
            PisteDébut(i).Checked = False
            PisteOctave(i).SelectedIndex = 2
            PisteDyn(i).SelectedIndex = 32
            PisteDyn2(i).Value = 90
            If i < PistePRG.Count Then PistePRG(i).SelectedIndex = 1
            PisteRadio1(i).Checked = False
            PisteRadio2(i).Checked = True
            PisteRadio3(i).Checked = False
        Next
    End Sub

    ''' <summary>
    ''' Motifs Perso 1 à 6 vides (ni marque "*" ni couleur), comme avant une ligne ListSpecific.
    ''' </summary>
    Private Sub INIT_Specific()
        Dim g As Grid
        Dim r, c As Integer
        For Each g In MotifsPerso
            g.AutoRedraw = False
            For r = 1 To g.Rows - 1
                For c = 1 To g.Cols - 1
                    g.Cell(r, c).Text = ""
                    g.Cell(r, c).BackColor = Color.White
                Next
            Next
            g.AutoRedraw = True
            g.Refresh()
        Next
    End Sub

    ''' <summary>
    ''' Liste des programmes du bloc Index : "---" (pas de changement, Récup_PRG = -1) puis les
    ''' programmes 0 à 127 (index 1 à 128), à gauche du haut du bloc, au-dessus du panoramique.
    ''' </summary>
    Private Sub Maj_PRG(ByVal Index As Integer, ByVal maxTop As Integer, ByVal maxLeft As Integer, ByVal hauteurLabel As Integer, ByVal posEffets As Integer, ByVal coul1 As Color, ByVal coul2 As Color)
        Dim n As Integer

        PistePRG.Add(New ComboBox)
        PistePanel(Index).Controls.Add(PistePRG(Index))
        PistePRG(Index).Location = New Point(posEffets + 40, maxTop + 4)
        PistePRG(Index).Size = New Size(95, 45)
        PistePRG(Index).Font = New Font("Calibri", 8, FontStyle.Regular)
        PistePRG(Index).DropDownStyle = ComboBoxStyle.DropDownList
        PistePRG(Index).Tag = Index
        labelPRG.Add(New Label)
        PistePanel(Index).Controls.Add(labelPRG(Index))
        labelPRG(Index).Location = New Point(posEffets, maxTop + 7)
        labelPRG(Index).Size = New Size(38, hauteurLabel)
        labelPRG(Index).Font = New Font("Calibri", 8, FontStyle.Regular)
        labelPRG(Index).BackColor = coul1
        labelPRG(Index).ForeColor = coul2
        labelPRG(Index).Text = "PRG"

        PistePRG(Index).Items.Add("---")
        For n = 0 To 127
            PistePRG(Index).Items.Add(Convert.ToString(n))
        Next
        PistePRG(Index).SelectedIndex = 1

        If LangueIHM = "fr" Then
            ToolTip1.SetToolTip(PistePRG(Index), "Programme MIDI (instrument) du bloc")
        Else
            ToolTip1.SetToolTip(PistePRG(Index), "MIDI program (instrument) of the block")
        End If

        PistePRG(Index).Visible = True
        labelPRG(Index).Visible = True
    End Sub

#End Region

#Region "Gestionnaires des blocs (joints par BLOCS_création)"

    ' Le bloc se lit dans le Tag du contrôle. PisteMute est le choix de l'utilisateur ; SelBloc,
    ' lu par Récup_Mute, est ce qui joue vraiment (PisteMute, sauf pendant un solo).

    ''' <summary>
    ''' Un clic sur PISTE pendant un solo termine d'abord le solo.
    ''' </summary>
    Private Sub PisteMute_MouseDown(sender As Object, e As MouseEventArgs)
        If SoloCours2 Then FinSolo()
    End Sub

    Private Sub PisteMute_CheckedChange(sender As Object, e As EventArgs)
        Dim i As Integer = Val(sender.Tag)
        If PisteMute(i).Checked Then
            PisteMute(i).ForeColor = Color.DarkRed
        Else
            PisteMute(i).ForeColor = Color.Gray
        End If
        If Not SoloCours2 Then SelBloc(i).Checked = PisteMute(i).Checked
        Appliquer_Bloc()
    End Sub

    ''' <summary>
    ''' Clic dans un bloc : il devient le bloc en cours (variation et piste).
    ''' </summary>
    Private Sub PistePanel_MouseDown(sender As Object, e As MouseEventArgs)
        Dim i As Integer = Val(sender.Tag)
        indicVariation = i \ 6
        indicPiste = Det_IndexPisteMidi(i)
    End Sub

    ''' <summary>
    ''' SOLO : seule la piste de ce bloc joue (dans toutes les variations), selon son choix PISTE ;
    ''' un second clic sur le même SOLO rend à chaque bloc son choix PISTE.
    ''' </summary>
    Private Sub SoloBout_MouseUp(sender As Object, e As MouseEventArgs)
        Dim i As Integer = Val(sender.Tag)
        Dim k As Integer

        If SoloCours2 And PisteSolo = i Then
            FinSolo()
        Else
            PisteSolo2 = PisteSolo
            PisteSolo = i
            SoloCours2 = True
            For k = 0 To SoloBout.Count - 1
                SelBloc(k).Checked = PisteMute(k).Checked And (Det_IndexPisteMidi(k) = Det_IndexPisteMidi(i))
                SoloBout(k).BackColor = Color.Beige
            Next
            SoloBout(i).BackColor = Color.Yellow
        End If
        Appliquer_Bloc()
    End Sub

    Private Sub FinSolo()
        Dim k As Integer
        SoloCours2 = False
        PisteSolo2 = PisteSolo
        PisteSolo = -1
        For k = 0 To SoloBout.Count - 1
            SelBloc(k).Checked = PisteMute(k).Checked
            SoloBout(k).BackColor = Color.Beige
        Next
    End Sub

    ''' <summary>
    ''' Le nom du son tapé est recopié dans son étiquette d'affichage.
    ''' </summary>
    Private Sub NomduSon_TextChanged(sender As Object, e As EventArgs)
        Dim i As Integer = Val(sender.Tag)
        AffNomduSon(i).Text = Trim(NomduSon(i).Text)
    End Sub

    ''' <summary>
    ''' Un clic sur l'étiquette du nom du son rend la zone de saisie.
    ''' </summary>
    Private Sub AffNomduson_MouseUp(sender As Object, e As MouseEventArgs)
        Dim i As Integer = Val(sender.Tag)
        AffNomduSon(i).Visible = False
        NomduSon(i).Visible = True
        NomduSon(i).Focus()
    End Sub

    ''' <summary>
    ''' Le motif choisi est gardé dans BoutMotif, que lit Récup_Motif.
    ''' </summary>
    Private Sub PisteMotif_SelectedIndexChanged(sender As Object, e As EventArgs)
        Dim i As Integer = Val(sender.Tag)
        BoutMotif(i).Text = Trim(PisteMotif(i).Text)
        Appliquer_Bloc()
    End Sub

    Private Sub PisteMotif_Keydown(sender As Object, e As KeyEventArgs)
        e.SuppressKeyPress = True
    End Sub

    ''' <summary>
    ''' Le bouton d'un motif Perso ouvre son onglet Perso.
    ''' </summary>
    Private Sub BoutMotif_MouseClick(sender As Object, e As MouseEventArgs)
        Dim i As Integer = Val(sender.Tag)
        Dim Motif As String = Replace(BoutMotif(i).Text, " ", "")
        If Motif.StartsWith("Perso") Then
            Dim n As Integer = Val(Mid(Motif, 6))
            If n >= 1 And n <= TabControl1.TabPages.Count Then
                TabControl2.SelectedTab = TabPage16
                TabControl1.SelectedIndex = n - 1
            End If
        End If
    End Sub

    Private Sub PisteDurée_SelectedIndexChanged(sender As Object, e As EventArgs)
        Appliquer_Bloc()
    End Sub

    Private Sub PisteDurée_Keydown(sender As Object, e As KeyEventArgs)
        e.SuppressKeyPress = True
    End Sub

    Private Sub PisteAccent__SelectedIndexChanged(sender As Object, e As EventArgs)
        Appliquer_Bloc()
    End Sub

    Private Sub PisteAccent_Keydown(sender As Object, e As KeyEventArgs)
        e.SuppressKeyPress = True
    End Sub

    Private Sub PisteSouche__SelectedIndexChanged(sender As Object, e As EventArgs)
        Appliquer_Bloc()
    End Sub

    Private Sub PisteSouche_Keydown(sender As Object, e As KeyEventArgs)
        e.SuppressKeyPress = True
    End Sub

    ''' <summary>
    ''' indicDelay est vrai pendant le clic de l'utilisateur sur Delay.
    ''' </summary>
    Private Sub PisteDelay_CheckedChanged(sender As Object, e As EventArgs)
        Appliquer_Bloc()
    End Sub

    Private Sub PisteDelay_MouseDown(sender As Object, e As MouseEventArgs)
        indicDelay = True
    End Sub

    Private Sub PisteDelay_MouseUp(sender As Object, e As MouseEventArgs)
        indicDelay = False
    End Sub

    Private Sub PisteDébut_CheckedChanged(sender As Object, e As EventArgs)
        Appliquer_Bloc()
    End Sub

    Private Sub PisteOctave_SelectedIndexChanged(sender As Object, e As EventArgs)
        Appliquer_Bloc()
    End Sub

    Private Sub PisteOctave_Keydown(sender As Object, e As KeyEventArgs)
        e.SuppressKeyPress = True
    End Sub

    Private Sub PisteDyn_SelectedIndexChanged(sender As Object, e As EventArgs)
        Appliquer_Bloc()
    End Sub

    Private Sub PisteDyn_Keydown(sender As Object, e As KeyEventArgs)
        e.SuppressKeyPress = True
    End Sub

    Private Sub PisteDyn2_Keydown(sender As Object, e As KeyEventArgs)
        e.SuppressKeyPress = True
    End Sub

    ' Panoramique : gauche, centre, droite ; le bouton pressé est coché (Det_PAN le lit).
    Private Sub PisteRadio1_MouseDown(sender As Object, e As MouseEventArgs)
        PisteRadio1(Val(sender.Tag)).Checked = True
        Appliquer_Bloc()
    End Sub

    Private Sub PisteRadio2_MouseDown(sender As Object, e As MouseEventArgs)
        PisteRadio2(Val(sender.Tag)).Checked = True
        Appliquer_Bloc()
    End Sub

    Private Sub PisteRadio3_MouseDown(sender As Object, e As MouseEventArgs)
        PisteRadio3(Val(sender.Tag)).Checked = True
        Appliquer_Bloc()
    End Sub

    ''' <summary>
    ''' Un réglage de bloc changé pendant le jeu est pris en compte par un nouveau calcul, comme F5.
    ''' </summary>
    Private Sub Appliquer_Bloc()
        If EnChargement Then Exit Sub
        If JeuxActif Then ReCalcul()
    End Sub

#End Region

End Class
