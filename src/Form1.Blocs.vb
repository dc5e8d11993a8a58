' Builds, at run time, the per-track block editor inside TabControl5: 42 track panels, six per tab
' page over seven pages, each filled with its own set of check boxes, combos, labels, buttons and
' a pan group. Each control is appended to its own form-level list in the same loop pass, so one
' index, also stored in every control's Tag, ties a track's controls together across the parallel
' lists and lets the shared event handlers tell tracks apart. Default selections are made before
' the change handlers are attached, so those initial values do not raise them. After the panels,
' 18 Piste objects are added to LesPistes, INIT_Pistes runs, and only then is the tab control
' shown again.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "declaration des variables"


#End Region

#Region "Designer IHM"

#End Region


#Region "Procedures"

    ''' <summary>
    ''' Must run with every control list empty: each pass appends one item to each list and then
    ''' reaches it by compt1, which names the new item only when the list held exactly compt1 items
    ''' before. TabControl5 needs seven tab pages and TabCoulMagneto seven colours, one per page.
    ''' </summary>
    Sub BLOCS_création()
        Dim NumPiste As Object
        Dim compt1, compt2, maxLeft As Integer
        ' i is the row of the current panel within its tab page; starting at -1 makes the first
        ' pass land on row 0.
        Dim i As Integer = -1
        Dim maxTop As Integer = 0
        Dim coul1 As Color  'couleur de fond
        Dim coul2 As Color  'couleur du texte

        ' Hidden while the 42 panels are built and shown again only at the end, after INIT_Pistes,
        ' so the half-built pages are never displayed.
        TabControl5.Visible = False
        Dim s As New Size
        s.Height = 500
        s.Width = 535
        TabControl5.Size = s
        compt1 = 0
        ' maxLeft is used as a y offset, not an x one: the labels under the top row of combos sit
        ' at y 21 (23 for Motifs), while maxTop (0) is the y of that top row.
        maxLeft = 21
        Dim hauteurLabel As Integer = 17
        ' x of the pan group box; the same value is passed on to Maj_PRG.
        Dim posEffets As Integer = 107

        ' One pass per track, compt1 from 0 to 41; Loop Until tests after the body, so the pass
        ' with compt1 = 41 still runs and the loop stops once it reaches 42.
        Do
            PistePanel.Add(New Panel)
            ' Six panels per page: compt1 0-5 go to page 0, 6-11 to page 1, and so on up to 36-41
            ' on page 6; e.g. compt1 = 14 falls in 12-17, page 2, background TabCoulMagneto(2).
            ' Only page 0 uses dark red text.
            If compt1 <= 5 Then
                TabControl5.TabPages(0).Controls.Add(PistePanel(compt1))
                coul1 = TabCoulMagneto(0)
                coul2 = Color.DarkRed
            ElseIf compt1 >= 6 And compt1 <= 11 Then
                TabControl5.TabPages(1).Controls.Add(PistePanel(compt1))
                coul1 = TabCoulMagneto(1)
                coul2 = Color.Black
            ElseIf compt1 >= 12 And compt1 <= 17 Then
                TabControl5.TabPages(2).Controls.Add(PistePanel(compt1))
                coul1 = TabCoulMagneto(2)
                coul2 = Color.Black
            ElseIf compt1 >= 18 And compt1 <= 23 Then
                TabControl5.TabPages(3).Controls.Add(PistePanel(compt1))
                coul1 = TabCoulMagneto(3)
                coul2 = Color.Black
            ElseIf compt1 >= 24 And compt1 <= 29 Then
                TabControl5.TabPages(4).Controls.Add(PistePanel(compt1))
                coul1 = TabCoulMagneto(4)
                coul2 = Color.Black
            ElseIf compt1 >= 30 And compt1 <= 35 Then
                TabControl5.TabPages(5).Controls.Add(PistePanel(compt1))
                coul1 = TabCoulMagneto(5)
                coul2 = Color.Black
            ElseIf compt1 >= 36 And compt1 <= 41 Then
                TabControl5.TabPages(6).Controls.Add(PistePanel(compt1))
                coul1 = TabCoulMagneto(6)
                coul2 = Color.Black
            End If

            ' Wraps the row counter every six panels: it runs 0, 1, ..., 5 then back to 0, in step
            ' with the switch to the next tab page above.
            If (i = 5) Then i = -1
            i = i + 1
            PistePanel(compt1).Size = New Size(560, 87)
            ' Row offset of 87 pixels per row, so rows sit at y 0, 87, 174, 261, 348 and 435;
            ' compt1 = 8 is row 2, y 174 on page 1.
            Dim k As Integer = PistePanel(compt1).Size.Height * i
            PistePanel(compt1).Location = New Point(1, k)
            PistePanel(compt1).BorderStyle = BorderStyle.Fixed3D
            PistePanel(compt1).BackColor = coul1
            PistePanel(compt1).ForeColor = coul2
            ' Every control of this track gets the same Tag, compt1, which matches its index in
            ' each parallel list.
            PistePanel(compt1).Tag = compt1

            'CREATION DE LA CHECKBOX MUTE POUR CHAQUE PISTE
            PisteMute.Add(New CheckBox)
            PistePanel(compt1).Controls.Add(PisteMute(compt1))
            PisteMute(compt1).Location = New Point(2, 5)
            PisteMute(compt1).Size = New Size(98, 20)
            PisteMute(compt1).BackColor = coul1
            PisteMute(compt1).ForeColor = Color.DarkRed
            PisteMute(compt1).Font = fontMutePiste
            ' Checked is set before the handlers below are attached, so PisteMute_CheckedChange
            ' does not run for this initial value.
            PisteMute(compt1).Checked = True
            PisteMute(compt1).Tag = compt1
            PisteMute(compt1).Enabled = True
            ' Displayed track numbers are one-based: the value from Det_IndexPisteMidi plus one,
            ' recomputed for each control that shows it.
            NumPiste = Det_IndexPisteMidi(compt1) + 1

            If (LangueIHM = "fr") Then
                PisteMute(compt1).Text = "PISTE " & Convert.ToString(NumPiste)
            Else
                PisteMute(compt1).Text = "PISTE " & Convert.ToString(NumPiste)
            End If
            ' The same handlers serve all 42 tracks; the Tag set on each control is what can tell
            ' them apart.
            AddHandler PisteMute(compt1).MouseDown, AddressOf PisteMute_MouseDown
            AddHandler PisteMute(compt1).CheckedChanged, AddressOf PisteMute_CheckedChange
            AddHandler PistePanel(compt1).MouseDown, AddressOf PistePanel_MouseDown

            'CREATION DE LA CHECKBOX BLOC POUR CHAQUE PISTE
            SelBloc.Add(New CheckBox)
            PistePanel(compt1).Controls.Add(SelBloc(compt1))
            SelBloc(compt1).Location = New Point(500, 3)
            SelBloc(compt1).Size = New Size(85, 17)
            SelBloc(compt1).Font = New Font("Calibri", 9, FontStyle.Bold)
            SelBloc(compt1).BackColor = coul1
            SelBloc(compt1).ForeColor = coul2
            ' SelBloc starts checked, and no event handler is attached to it in this procedure.
            SelBloc(compt1).Checked = True
            SelBloc(compt1).Tag = compt1
            NumPiste = Det_IndexPisteMidi(compt1) + 1

            If (LangueIHM = "fr") Then
                SelBloc(compt1).Text = Convert.ToString(NumPiste)
            Else
                SelBloc(compt1).Text = Convert.ToString(NumPiste)
            End If

            'CREATION DU BOUTON SOLO POUR CHAQUE PISTE
            SoloBout.Add(New Button)
            PistePanel(compt1).Controls.Add(SoloBout(compt1))
            SoloBout(compt1).Location = New Point(2, 30)
            SoloBout(compt1).Font = New Font("Calibri", 8, FontStyle.Regular)
            SoloBout(compt1).Size = New Size(50, 20)
            SoloBout(compt1).BackColor = Color.Beige
            SoloBout(compt1).ForeColor = Color.Black
            SoloBout(compt1).Text = "SOLO"
            SoloBout(compt1).Tag = compt1
            AddHandler SoloBout(compt1).MouseUp, AddressOf SoloBout_MouseUp

            'NOM DU SON
            NomduSon.Add(New TextBox)
            PistePanel(compt1).Controls.Add(NomduSon(compt1))
            NomduSon(compt1).Location = New Point(2, 58)
            NomduSon(compt1).Font = fontNomduSon
            NomduSon(compt1).Size = New Size(100, 20)
            NomduSon(compt1).BackColor = Color.Beige
            NomduSon(compt1).ForeColor = Color.Black
            ' ShortcutsEnabled off disables the text box's built-in shortcut keys and context menu
            ' for the sound name.
            NomduSon(compt1).ShortcutsEnabled = False
            NomduSon(compt1).Visible = True
            NomduSon(compt1).BorderStyle = BorderStyle.FixedSingle
            NomduSon(compt1).Tag = compt1

            If (LangueIHM = "fr") Then
                ToolTip1.SetToolTip(NomduSon(compt1), "Ecrivez ici le nom du son utilisé pour le bloc")
            Else
                ToolTip1.SetToolTip(NomduSon(compt1), "Write here the name of the sound used for the block")
            End If

            AddHandler NomduSon(compt1).TextChanged, AddressOf NomduSon_TextChanged

            'AFFICHAGE DU NOM DU SON
            AffNomduSon.Add(New Label)
            PistePanel(compt1).Controls.Add(AffNomduSon(compt1))
            ' Placed over the sound-name text box (y 58 to 78) and hidden at first, so the text
            ' box is what the user sees after construction.
            AffNomduSon(compt1).Location = New Point(2, 64)
            AffNomduSon(compt1).TextAlign = ContentAlignment.MiddleLeft
            AffNomduSon(compt1).Font = New Font("Rubik", 9, FontStyle.Bold)
            AffNomduSon(compt1).Size = New Size(100, 18)
            AffNomduSon(compt1).BackColor = Color.Beige
            AffNomduSon(compt1).ForeColor = Color.DarkRed
            AffNomduSon(compt1).Visible = False
            AffNomduSon(compt1).BorderStyle = BorderStyle.FixedSingle
            AffNomduSon(compt1).Tag = compt1
            AddHandler AffNomduSon(compt1).MouseUp, AddressOf AffNomduson_MouseUp

            'CREATION DU BOUTON MOTIFS POUR CHAQUE PISTE
            BoutMotif.Add(New BoutPerso)
            PistePanel(compt1).Controls.Add(BoutMotif(compt1))
            ' BoutMotif and PisteMotif share position (274, maxTop); the button is hidden below
            ' and the combo shown, so after construction the combo is the visible one.
            BoutMotif(compt1).Location = New Point(274, maxTop)
            BoutMotif(compt1).Size = New Size(95, 23)
            BoutMotif(compt1).Font = New Font("Calibri", 9, FontStyle.Regular)
            BoutMotif(compt1).Text = "ArpMotif1"
            BoutMotif(compt1).Tag = compt1

            'CREATION DES COMBO MOTIFS POUR CHAQUE PISTE
            PisteMotif.Add(New ComboBox)
            PistePanel(compt1).Controls.Add(PisteMotif(compt1))
            PisteMotif(compt1).Location = New Point(274, maxTop)
            PisteMotif(compt1).Size = New Size(95, 45)
            PisteMotif(compt1).Font = New Font("Calibri", 9, FontStyle.Regular)
            PisteMotif(compt1).Tag = compt1
            PisteMotif(compt1).Visible = False
            labelMotif.Add(New Label)
            PistePanel(compt1).Controls.Add(labelMotif(compt1))
            labelMotif(compt1).Location = New Point(274, maxLeft + 2)
            labelMotif(compt1).Size = New Size(75, hauteurLabel)
            labelMotif(compt1).Font = New Font("Calibri", 8, FontStyle.Regular)

            For compt2 = 1 To 3
                ' Str puts a leading space before positive numbers, so these items read "ArpMotif
                ' 1" to "ArpMotif 3" (and "Perso 1" to "Perso 6" below), unlike the button text
                ' "ArpMotif1"; the list ends with 16 items (3 + 3 + 6 + 4).
                PisteMotif(compt1).Items.Add("ArpMotif" & Str(compt2))
            Next

            PisteMotif(compt1).Items.Add("Répétition V1")
            PisteMotif(compt1).Items.Add("Répétition V2")
            PisteMotif(compt1).Items.Add("Répétition V3")

            For compt2 = 1 To 6
                PisteMotif(compt1).Items.Add("Perso" & Str(compt2))
            Next

            PisteMotif(compt1).Items.Add("Full Chord")
            PisteMotif(compt1).Items.Add("No3rd Chord")
            PisteMotif(compt1).Items.Add("No5th Chord")
            PisteMotif(compt1).Items.Add("Motif1 Chord")
            labelMotif(compt1).Text = "Motifs"
            ' Item 0 is selected before the SelectedIndexChanged handler is attached, so
            ' PisteMotif_SelectedIndexChanged does not run during construction.
            PisteMotif(compt1).SelectedIndex = 0
            PisteMotif(compt1).Visible = True
            labelMotif(compt1).Visible = True
            BoutMotif(compt1).Visible = False

            AddHandler PisteMotif(compt1).SelectedIndexChanged, AddressOf PisteMotif_SelectedIndexChanged
            AddHandler PisteMotif(compt1).KeyDown, AddressOf PisteMotif_Keydown
            AddHandler BoutMotif(compt1).MouseClick, AddressOf BoutMotif_MouseClick

            'CREATION DES COMBO DUREE POUR CHAQUE PISTE
            PisteDurée.Add(New ComboBox)
            PistePanel(compt1).Controls.Add(PisteDurée(compt1))
            ' The length combo gets no initial selection, unlike the Motifs, Transp and Dyn
            ' combos.
            PisteDurée(compt1).Location = New Point(394, maxTop)
            PisteDurée(compt1).Size = New Size(40, 45)
            PisteDurée(compt1).Font = New Font("Calibri", 8, FontStyle.Regular)
            PisteDurée(compt1).Tag = compt1
            labelDurée.Add(New Label)
            PistePanel(compt1).Controls.Add(labelDurée(compt1))
            labelDurée(compt1).Location = New Point(394, maxLeft)
            labelDurée(compt1).Size = New Size(40, hauteurLabel)
            labelDurée(compt1).Font = New Font("Calibri", 8, FontStyle.Regular)

            ' Item order is the same in both languages, longest note value first, so a given index
            ' means the same note length whatever LangueIHM is.
            If (LangueIHM = "fr") Then
                PisteDurée(compt1).Items.Add("RN")
                PisteDurée(compt1).Items.Add("BL")
                PisteDurée(compt1).Items.Add("NR")
                PisteDurée(compt1).Items.Add("CR")
                PisteDurée(compt1).Items.Add("DC")
                labelDurée(compt1).Text = "Durée"
                ToolTip1.SetToolTip(PisteDurée(compt1), ("RN: ronde BL: blanche NR: noire CR: croche DC: Double croche"))
            Else
                PisteDurée(compt1).Items.Add("WN")
                PisteDurée(compt1).Items.Add("HN")
                PisteDurée(compt1).Items.Add("QN")
                PisteDurée(compt1).Items.Add("EN")
                PisteDurée(compt1).Items.Add("SN")
                labelDurée(compt1).Text = "Length"
                ToolTip1.SetToolTip(PisteDurée(compt1), ("WH: whole HN: half QN: quarter EN: eighth  SN: sixteen"))
            End If

            PisteDurée(compt1).Visible = True
            labelDurée(compt1).Visible = True

            AddHandler PisteDurée(compt1).SelectedIndexChanged, AddressOf PisteDurée_SelectedIndexChanged
            AddHandler PisteDurée(compt1).KeyDown, AddressOf PisteDurée_Keydown

            'CREATION DES COMBO ACCENTS POUR CHAQUE PISTE
            PisteAccent.Add(New ComboBox)
            PistePanel(compt1).Controls.Add(PisteAccent(compt1))
            ' Second row: the Dyn, Accent and Start combos sit at y 40-41 with their labels at y
            ' 61; Retard is a few pixels higher, at 37 and 56.
            PisteAccent(compt1).Location = New Point(330, maxTop + 40)
            PisteAccent(compt1).Size = New Size(40, 45)
            PisteAccent(compt1).Font = New Font("Calibri", 8, FontStyle.Regular)
            PisteAccent(compt1).Tag = compt1
            labelAccent.Add(New Label)
            PistePanel(compt1).Controls.Add(labelAccent(compt1))
            labelAccent(compt1).Location = New Point(330, maxTop + 61)
            labelAccent(compt1).Size = New Size(45, hauteurLabel)
            labelAccent(compt1).Font = New Font("Calibri", 8, FontStyle.Regular)

            If (LangueIHM = "fr") Then
                labelAccent(compt1).Text = "Accent"
            Else
                labelAccent(compt1).Text = "Accent"
            End If

            ' Six accent steps: index 0 is off, then index n gives +5n, up to +25 at index 5; no
            ' initial selection is made.
            PisteAccent(compt1).Items.Add("off")
            PisteAccent(compt1).Items.Add("+5")
            PisteAccent(compt1).Items.Add("+10")
            PisteAccent(compt1).Items.Add("+15")
            PisteAccent(compt1).Items.Add("+20")
            PisteAccent(compt1).Items.Add("+25")
            PisteAccent(compt1).Visible = True
            labelAccent(compt1).Visible = True

            AddHandler PisteAccent(compt1).SelectedIndexChanged, AddressOf PisteAccent__SelectedIndexChanged
            AddHandler PisteAccent(compt1).KeyDown, AddressOf PisteAccent_Keydown

            'CREATION DES COMBO SOUCHE POUR CHAQUE PISTE
            PisteSouche.Add(New ComboBox)
            PistePanel(compt1).Controls.Add(PisteSouche(compt1))
            PisteSouche(compt1).Location = New Point(450, maxTop + 40)
            PisteSouche(compt1).Size = New Size(40, 45)
            PisteSouche(compt1).Font = New Font("Calibri", 8, FontStyle.Regular)
            PisteSouche(compt1).Tag = compt1
            labelSouche.Add(New Label)
            PistePanel(compt1).Controls.Add(labelSouche(compt1))
            labelSouche(compt1).Location = New Point(450, maxTop + 61)
            labelSouche(compt1).Size = New Size(45, hauteurLabel)
            labelSouche(compt1).Font = New Font("Calibri", 8, FontStyle.Regular)

            If (LangueIHM = "fr") Then
                labelSouche(compt1).Text = "Départ"
            Else
                labelSouche(compt1).Text = "Start"
            End If

            PisteSouche(compt1).Items.Add("1")
            PisteSouche(compt1).Items.Add("2")
            PisteSouche(compt1).Items.Add("3")
            PisteSouche(compt1).Visible = True
            labelSouche(compt1).Visible = True

            ' Start controls are hidden on every page but the first; only tracks 0-5 show them,
            ' and the Delay check box below follows the same rule.
            If (compt1 > 5) Then
                PisteSouche(compt1).Visible = False
                labelSouche(compt1).Visible = False
            End If

            AddHandler PisteSouche(compt1).SelectedIndexChanged, AddressOf PisteSouche__SelectedIndexChanged
            AddHandler PisteSouche(compt1).KeyDown, AddressOf PisteSouche_Keydown

            'CREATION DES COMBO RETARD POUR CHAQUE PISTE
            PisteRetard.Add(New ComboBox)
            PistePanel(compt1).Controls.Add(PisteRetard(compt1))
            ' The Retard combo and label are built for every track but hidden below, and nothing
            ' in this procedure makes them visible.
            PisteRetard(compt1).Location = New Point(235, maxTop + 37)
            PisteRetard(compt1).Size = New Size(40, 45)
            PisteRetard(compt1).Font = New Font("Calibri", 8, FontStyle.Regular)
            PisteRetard(compt1).Tag = compt1
            labelRetard.Add(New Label)
            PistePanel(compt1).Controls.Add(labelRetard(compt1))
            labelRetard(compt1).Location = New Point(235, maxTop + 56)
            labelRetard(compt1).Size = New Size(45, hauteurLabel)
            labelRetard(compt1).Font = New Font("Calibri", 8, FontStyle.Regular)

            If (LangueIHM = "fr") Then
                labelRetard(compt1).Text = "Retard"
            Else
                labelRetard(compt1).Text = "Delay"
            End If

            PisteRetard(compt1).Items.Add("off")
            PisteRetard(compt1).Items.Add("1")
            PisteRetard(compt1).Items.Add("2")
            PisteRetard(compt1).Items.Add("3")
            PisteRetard(compt1).Visible = False
            labelRetard(compt1).Visible = False

            'CREATION DES CHECKBOX DELAY POUR CHAQUE PISTE
            PisteDelay.Add(New CheckBox)
            PistePanel(compt1).Controls.Add(PisteDelay(compt1))
            PisteDelay(compt1).Font = New Font("Calibri", 8, FontStyle.Regular)
            PisteDelay(compt1).Location = New Point(395, maxTop + 39)
            PisteDelay(compt1).Size = New Size(60, 20)
            PisteDelay(compt1).Tag = compt1
            PisteDelay(compt1).Text = "Delay"
            PisteDelay(compt1).Visible = True

            If (compt1 > 5) Then
                PisteDelay(compt1).Visible = False
            End If

            AddHandler PisteDelay(compt1).CheckedChanged, AddressOf PisteDelay_CheckedChanged
            AddHandler PisteDelay(compt1).MouseDown, AddressOf PisteDelay_MouseDown
            AddHandler PisteDelay(compt1).MouseUp, AddressOf PisteDelay_MouseUp

            'CREATION DES CHECKBOX DEBUT POUR CHAQUE PISTE
            PisteDébut.Add(New CheckBox)
            PistePanel(compt1).Controls.Add(PisteDébut(compt1))
            PisteDébut(compt1).Font = New Font("Calibri", 8, FontStyle.Regular)
            ' Début sits one pixel left of Delay at the same height and starts hidden, so the two
            ' check boxes share one slot.
            PisteDébut(compt1).Location = New Point(394, maxTop + 39)
            PisteDébut(compt1).Size = New Size(60, 20)
            PisteDébut(compt1).Tag = compt1
            PisteDébut(compt1).Text = "Début"
            PisteDébut(compt1).Visible = False
            PisteDébut(compt1).Visible = False

            AddHandler PisteDébut(compt1).CheckedChanged, AddressOf PisteDébut_CheckedChanged

            'CREATION DES COMBO TRANPOSITION DES OCTAVES POUR CHAQUE PISTE
            PisteOctave.Add(New ComboBox)
            PistePanel(compt1).Controls.Add(PisteOctave(compt1))
            PisteOctave(compt1).Location = New Point(450, maxTop)
            PisteOctave(compt1).Size = New Size(40, 45)
            PisteOctave(compt1).Font = New Font("Calibri", 8, FontStyle.Regular)
            PisteOctave(compt1).Tag = compt1
            labelOctave.Add(New Label)
            PistePanel(compt1).Controls.Add(labelOctave(compt1))
            labelOctave(compt1).Location = New Point(450, maxLeft)
            labelOctave(compt1).Size = New Size(40, hauteurLabel)
            labelOctave(compt1).Font = New Font("Calibri", 8, FontStyle.Regular)
            labelOctave(compt1).Text = "Transp"
            PisteOctave(compt1).Items.Add("+24")
            PisteOctave(compt1).Items.Add("+12")
            PisteOctave(compt1).Items.Add("+7")
            PisteOctave(compt1).Items.Add("0")
            PisteOctave(compt1).Items.Add("-7")
            PisteOctave(compt1).Items.Add("-12")
            PisteOctave(compt1).Items.Add("-24")
            ' Index 2 selects "+7" in the list above; it is set before the handler is attached, so
            ' PisteOctave_SelectedIndexChanged is not raised here.
            PisteOctave(compt1).SelectedIndex = 2
            PisteOctave(compt1).Visible = True
            labelOctave(compt1).Visible = True

            AddHandler PisteOctave(compt1).SelectedIndexChanged, AddressOf PisteOctave_SelectedIndexChanged
            AddHandler PisteOctave(compt1).KeyDown, AddressOf PisteOctave_Keydown

            'CREATION DES COMBO DYNAMIQUES POUR CHAQUE PISTE
            PisteDyn.Add(New ComboBox)
            PistePanel(compt1).Controls.Add(PisteDyn(compt1))
            PisteDyn(compt1).Location = New Point(275, maxTop + 41)
            PisteDyn(compt1).Size = New Size(43, 45)
            PisteDyn(compt1).Font = New Font("Calibri", 8, FontStyle.Regular)
            PisteDyn(compt1).Tag = compt1
            labelDyn.Add(New Label)
            PistePanel(compt1).Controls.Add(labelDyn(compt1))
            labelDyn(compt1).Location = New Point(275, maxTop + 61)
            labelDyn(compt1).Size = New Size(40, hauteurLabel)
            labelDyn(compt1).Font = New Font("Calibri", 8, FontStyle.Regular)
            labelDyn(compt1).Text = "Dyn"

            ' Items run from 127 down to 0, 128 in all, so index n holds 127 - n.
            For compt2 = 127 To 0 Step -1
                PisteDyn(compt1).Items.Add(Convert.ToString(compt2))
            Next

            ' Index 32 shows 127 - 32 = 95 as the starting dynamic, again before the handler is
            ' attached.
            PisteDyn(compt1).SelectedIndex = 32
            PisteDyn(compt1).Visible = True
            labelDyn(compt1).Visible = True

            AddHandler PisteDyn(compt1).SelectedIndexChanged, AddressOf PisteDyn_SelectedIndexChanged
            AddHandler PisteDyn(compt1).KeyDown, AddressOf PisteDyn_Keydown

            'CREATION DES UPDOWN DYNAMIQUES DE DEBUT POUR CHAQUE PISTE
            PisteDyn2.Add(New NumericUpDown)
            PistePanel(compt1).Controls.Add(PisteDyn2(compt1))
            ' Same position as PisteDyn; this up-down starts hidden with value 90 in the range
            ' 0-127, so the combo is the one shown.
            PisteDyn2(compt1).Location = New Point(275, maxTop + 41)
            PisteDyn2(compt1).Size = New Size(40, 20)
            PisteDyn2(compt1).Font = New Font("Calibri", 8, FontStyle.Regular)
            PisteDyn2(compt1).Minimum = 0
            PisteDyn2(compt1).Maximum = 127
            PisteDyn2(compt1).Increment = 1
            PisteDyn2(compt1).Value = 90
            PisteDyn2(compt1).Tag = compt1
            PisteDyn2(compt1).Visible = False

            AddHandler PisteDyn2(compt1).KeyDown, AddressOf PisteDyn2_Keydown

            ' The three radio buttons share one GroupBox per track, so checking one clears the
            ' other two of that track only; none is checked at construction.
            PistePan.Add(New GroupBox)
            PisteRadio1.Add(New RadioButton)
            PisteRadio2.Add(New RadioButton)
            PisteRadio3.Add(New RadioButton)
            PistePanel(compt1).Controls.Add(PistePan(compt1))
            PistePan(compt1).Controls.Add(PisteRadio1(compt1))

            If (LangueIHM = "fr") Then
                PisteRadio1(compt1).Text = "G"
                ToolTip1.SetToolTip(PisteRadio1(compt1), "Panoramique")
            Else
                PisteRadio1(compt1).Text = "L"
                ToolTip1.SetToolTip(PisteRadio1(compt1), "Panoramic")
            End If

            PisteRadio1(compt1).Size = New Size(38, 20)
            PisteRadio1(compt1).Location = New Point(12, 10)
            PisteRadio1(compt1).Tag = compt1
            PistePan(compt1).Controls.Add(PisteRadio2(compt1))

            If (LangueIHM = "fr") Then
                PisteRadio2(compt1).Text = "C"
                ToolTip1.SetToolTip(PisteRadio2(compt1), "Panoramique")
            Else
                PisteRadio2(compt1).Text = "C"
                ToolTip1.SetToolTip(PisteRadio2(compt1), "Panoramic")
            End If

            PisteRadio2(compt1).Location = New Point(60, 10)
            PisteRadio2(compt1).Size = New Size(38, 20)
            PisteRadio2(compt1).Tag = compt1
            PisteRadio2(compt1).Visible = True
            PistePan(compt1).Controls.Add(PisteRadio3(compt1))

            If (LangueIHM = "fr") Then
                PisteRadio3(compt1).Text = "D"
                ToolTip1.SetToolTip(PisteRadio3(compt1), "Panoramique")
            Else
                PisteRadio3(compt1).Text = "R"
                ToolTip1.SetToolTip(PisteRadio3(compt1), "Panoramic")
            End If

            PisteRadio3(compt1).Location = New Point(100, 10)
            PisteRadio3(compt1).Size = New Size(38, 20)
            PisteRadio3(compt1).Tag = compt1
            PistePan(compt1).Location = New Point(posEffets, 32)
            PistePan(compt1).Size = New Size(139, 32)
            PistePan(compt1).Font = New Font("Calibri", 8, FontStyle.Regular)
            PistePan(compt1).BackColor = coul1
            PistePan(compt1).ForeColor = coul2
            PistePan(compt1).Tag = compt1
            PistePan(compt1).Visible = True
            PistePan(compt1).Enabled = True

            AddHandler PisteRadio1(compt1).MouseDown, AddressOf PisteRadio1_MouseDown
            AddHandler PisteRadio2(compt1).MouseDown, AddressOf PisteRadio2_MouseDown
            AddHandler PisteRadio3(compt1).MouseDown, AddressOf PisteRadio3_MouseDown

            ' Called once per track, after the panel and all controls above exist, with this
            ' track's index, the layout offsets and the page colours.
            Maj_PRG(compt1, maxTop, maxLeft, hauteurLabel, posEffets, coul1, coul2)

            'AFFICHAGE DU NOM DE LA PISTE EN GRAND SI ON FAIT UN MOUSEHOVER
            labelNPiste.Add(New Label)
            PistePanel(compt1).Controls.Add(labelNPiste(compt1))
            ' Placed at 18 pt over the area of the mute check box and hidden at first; it is the
            ' last control added in each pass.
            labelNPiste(compt1).Location = New Point(25, 5)
            labelNPiste(compt1).Size = New Size(100, hauteurLabel + 20)
            labelNPiste(compt1).Font = New Font("Calibri", 18, FontStyle.Regular)
            labelNPiste(compt1).Visible = False
            NumPiste = Det_IndexPisteMidi(compt1) + 1

            If LangueIHM = "fr" Then
                labelNPiste(compt1).Text = "Piste " & Convert.ToString(NumPiste)
            Else
                labelNPiste(compt1).Text = "Track " & Convert.ToString(NumPiste)
            End If

            compt1 = compt1 + 1
        Loop Until compt1 = 42

        compt1 = 0

        Do
            ' Only 18 Piste objects are made, for compt1 0 to 17, against 42 panels; names run
            ' "Piste1" to "Piste18" because Trim drops Str's leading space, and both byte
            ' arguments carry the zero-based index.
            LesPistes.Add(New Piste("Piste" & Trim(Str(compt1 + 1)), CByte(compt1), CByte(compt1)))
            compt1 = compt1 + 1
        Loop Until compt1 > 17

        ' Runs once LesPistes holds its 18 entries and all 42 panels exist, and before the tab
        ' control is shown again.
        INIT_Pistes()
        TabControl5.Visible = True
        TabControl5.Refresh()

    End Sub

#End Region

End Class
