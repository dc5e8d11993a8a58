Partial Public Class Form1

    ' Onglets d'harmonie : tonalités, cadences, substitutions, modulations.

    Private Avertis As String = ""

#Region "Cadences"

    ' Montre une cadence : un label de degré et un label d'accord par degré donné, puis les accords.
    Private Sub Cad_Degrés(ByVal ParamArray Degrés() As String)

        If EnChargement = True Then Exit Sub

        CAD_Init_Aff()

        For i As Integer = 0 To UBound(Degrés)
            TabCadDegrés(i).Text = Degrés(i)
            TabCadDegrés(i).Visible = True
            TabCad(i).Visible = True
        Next

        CAD_Maj_TableGlobalAcc()

    End Sub

    ' Cadences majeures : les degrés sont ceux de la tonalité majeure (ComboBox1).
    '----------------------------------------------------------------------------
    Public Sub Cad_AnatoleMaj()
        Cad_Degrés("I", "VI", "II", "V")
    End Sub

    ' Anatole dont le I est remplacé par son substitut diatonique III.
    Public Sub Cad_Forme2()
        Cad_Degrés("III", "VI", "II", "V")
    End Sub

    ' Anatole dont le II est remplacé par son substitut diatonique IV.
    Public Sub Cad_Forme3()
        Cad_Degrés("I", "VI", "IV", "V")
    End Sub

    ' Cadences mineures : les degrés sont écrits dans la relative majeure, Det_IndexDegréMin les
    ' ramène à la mineure harmonique (VI = i, VII = ii, II = iv, III = V, IV = VI).
    '----------------------------------------------------------------------------
    Public Sub Cad_AnatoleMin()
        Cad_Degrés("VI", "IV", "VII", "III")
    End Sub

    Public Sub Cad_Pseudo251Min()
        Cad_Degrés("VI", "VII", "III", "VI")
    End Sub

    Public Sub Cad_PLagalMin()
        Cad_Degrés("VI", "II", "VI")
    End Sub

    ' Cadence hispanique (mixte) : VI et III de la mineure harmonique, V et IV de la majeure.
    Public Sub Cad_HispaniqueMixte()
        Cad_Degrés("VI", "V", "IV", "III")
    End Sub

    ''' <summary>
    ''' Clic milieu sur un accord de cadence ou du tableau des tonalités : dit de quel degré de
    ''' quelle gamme il vient. Lit Entrée_Gamme, que le MouseDown du label vient de poser.
    ''' </summary>
    Private Sub AfficherAccordSource(ByVal Accord As String)
        Dim i As Integer
        Dim IndDeg As Integer

        If Trim(Accord) = "" Or Trim(Accord) = "___" Then Exit Sub

        If Val(TabControl2.SelectedTab.Tag) = 1 Then
            IndDeg = -1
            For i = 0 To 4
                If Trim(TabCad(i).Text) = Trim(Accord) And TabCad(i).Visible Then
                    IndDeg = Det_DegréCadence(i)
                    Exit For
                End If
            Next
        Else
            ' Tableau des tonalités : chaque ligne est une gamme, la colonne en est le degré.
            IndDeg = LabelCours
        End If

        If LangueIHM = "fr" Then
            MessageHV.PTitre = "Origine de l'accord"
            MessageHV.PContenuMess = "L'accord " & Trim(Accord) & " est le degré " & Det_DegréRomain2(IndDeg) & " de la gamme " & TradEventHLat(Trim(Entrée_Gamme)) & "."
        Else
            MessageHV.PTitre = "Chord origin"
            MessageHV.PContenuMess = "The chord " & Trim(Accord) & " is degree " & Det_DegréRomain2(IndDeg) & " of the scale " & Trim(Entrée_Gamme) & "."
        End If
        MessageHV.PTypBouton = "OK"
        Cacher_FormTransparents()
        MessageHV.ShowDialog()
    End Sub

    ''' <summary>
    ''' Degré (0 à 6) de l'accord de cadence ind dans sa gamme Entrée_Gamme : les degrés mineurs
    ''' sont écrits dans la relative majeure, Det_IndexDegréMin les ramène à la mineure.
    ''' </summary>
    Private Function Det_DegréCadence(ByVal ind As Integer) As Integer
        If InStr(Entrée_Gamme, "Min") <> 0 Then
            Return Det_IndexDegréMin(Trim(TabCadDegrés(ind).Text))
        Else
            Return Det_IndexDegré(Trim(TabCadDegrés(ind).Text))
        End If
    End Function

    ''' <summary>
    ''' Accord de cadence cliqué (appelé par TabCad_MouseDown une fois Entrée_Gamme posée) : ses
    ''' substitutions et ses modulations.
    ''' </summary>
    Private Sub Maj_AccordCadence(ByVal ind As Integer)
        Maj_AccordTableau(TradAcc_LatAngl(Trim(TabCad(ind).Text)), Entrée_Gamme, Det_DegréCadence(ind))
    End Sub

    ' Menu des cadences (ContextMenuStrip4) : octave et renversement de l'accord sous le menu.
    '----------------------------------------------------------------------------
    Private Sub CAD_OctavePlus1_Click(sender As Object, e As EventArgs) Handles CAD_OctavePlus1.Click
        CAD_ChoixOctave(0, "+1")
    End Sub

    Private Sub CAD_Octave0_Click(sender As Object, e As EventArgs) Handles CAD_Octave0.Click
        CAD_ChoixOctave(1, "0")
    End Sub

    Private Sub CAD_OctaveMoins1_Click(sender As Object, e As EventArgs) Handles CAD_OctaveMoins1.Click
        CAD_ChoixOctave(2, "-1")
    End Sub

    Private Sub CAD_OctaveMoins2_Click(sender As Object, e As EventArgs) Handles CAD_OctaveMoins2.Click
        CAD_ChoixOctave(3, "-2")
    End Sub

    ''' <summary>
    ''' Même couple que Maj_ChoixOctave : 0/"+1", 1/"0", 2/"-1", 3/"-2". Un seul élément coché.
    ''' </summary>
    Private Sub CAD_ChoixOctave(ByVal OctaveChoisie As Integer, ByVal Octave As String)
        CAD_OctavePlus1.Checked = (OctaveChoisie = 0)
        CAD_Octave0.Checked = (OctaveChoisie = 1)
        CAD_OctaveMoins1.Checked = (OctaveChoisie = 2)
        CAD_OctaveMoins2.Checked = (OctaveChoisie = 3)
        CAD_TableCoursAcc(CAD_LabelCours).OctaveChoisie = OctaveChoisie
        CAD_TableCoursAcc(CAD_LabelCours).Octave = Octave
    End Sub

    Private Sub CAD_Renversement1_Click(sender As Object, e As EventArgs) Handles CAD_Renversement1.Click
        CAD_ChoixRenversement(0)
    End Sub

    Private Sub CAD_Renversement2_Click(sender As Object, e As EventArgs) Handles CAD_Renversement2.Click
        CAD_ChoixRenversement(1)
    End Sub

    Private Sub CAD_Renversement3_Click(sender As Object, e As EventArgs) Handles CAD_Renversement3.Click
        CAD_ChoixRenversement(2)
    End Sub

    Private Sub CAD_Renversement4_Click(sender As Object, e As EventArgs) Handles CAD_Renversement4.Click
        CAD_ChoixRenversement(3)
    End Sub

    Private Sub CAD_Renversement5_Click(sender As Object, e As EventArgs) Handles CAD_Renversement5.Click
        CAD_ChoixRenversement(4)
    End Sub

    ''' <summary>
    ''' RenvChoisi 0 à 4 = Renversement1 à 5 (0 : position fondamentale), comme Det_ValeurRenv.
    ''' </summary>
    Private Sub CAD_ChoixRenversement(ByVal RenvChoisi As Integer)
        Dim k As Integer
        CAD_Renversement1.Checked = (RenvChoisi = 0)
        CAD_Renversement2.Checked = (RenvChoisi = 1)
        CAD_Renversement3.Checked = (RenvChoisi = 2)
        CAD_Renversement4.Checked = (RenvChoisi = 3)
        CAD_Renversement5.Checked = (RenvChoisi = 4)
        CAD_TableCoursAcc(CAD_LabelCours).RenvChoisi = RenvChoisi
        For k = 0 To 4
            CAD_TableCoursAcc(CAD_LabelCours).Renversement(k) = (k = RenvChoisi)
        Next
    End Sub

    ''' <summary>
    ''' A l'ouverture du menu des cadences, les coches montrent les choix gardés pour l'accord.
    ''' </summary>
    Private Sub ContextMenuStrip4_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip4.Opening
        Dim Choix As CoursAcc = CAD_TableCoursAcc(CAD_LabelCours)
        CAD_OctavePlus1.Checked = (Choix.OctaveChoisie = 0)
        CAD_Octave0.Checked = (Choix.OctaveChoisie = 1)
        CAD_OctaveMoins1.Checked = (Choix.OctaveChoisie = 2)
        CAD_OctaveMoins2.Checked = (Choix.OctaveChoisie = 3)
        CAD_Renversement1.Checked = (Choix.RenvChoisi = 0)
        CAD_Renversement2.Checked = (Choix.RenvChoisi = 1)
        CAD_Renversement3.Checked = (Choix.RenvChoisi = 2)
        CAD_Renversement4.Checked = (Choix.RenvChoisi = 3)
        CAD_Renversement5.Checked = (Choix.RenvChoisi = 4)
    End Sub

#End Region

#Region "Tonalités"

    ' Menu du tableau des tonalités (ContextMenuStrip1) : renversement des accords marqués.
    '----------------------------------------------------------------------------
    Private Sub Renversement1_Click(sender As Object, e As EventArgs) Handles Renversement1.Click
        Maj_ChoixRenversement(0)
    End Sub

    Private Sub Renversement2_Click(sender As Object, e As EventArgs) Handles Renversement2.Click
        Maj_ChoixRenversement(1)
    End Sub

    Private Sub Renversement3_Click(sender As Object, e As EventArgs) Handles Renversement3.Click
        Maj_ChoixRenversement(2)
    End Sub

    Private Sub Renversement4_Click(sender As Object, e As EventArgs) Handles Renversement4.Click
        Maj_ChoixRenversement(3)
    End Sub

    Private Sub Renversement5_Click(sender As Object, e As EventArgs) Handles Renversement5.Click
        Maj_ChoixRenversement(4)
    End Sub

    ''' <summary>
    ''' Comme Maj_ChoixOctave : seuls les labels marqués (en rouge) reçoivent le renversement.
    ''' </summary>
    Public Sub Maj_ChoixRenversement(ByVal RenvChoisi As Integer)
        Dim i, k As Integer
        Dim Gamme As Integer
        Dim Degré As Integer

        Renversement1.Checked = (RenvChoisi = 0)
        Renversement2.Checked = (RenvChoisi = 1)
        Renversement3.Checked = (RenvChoisi = 2)
        Renversement4.Checked = (RenvChoisi = 3)
        Renversement5.Checked = (RenvChoisi = 4)

        For i = 0 To 20
            If TabTons(i).BackColor = Color.Red Then
                Gamme = Det_LigneTableGlobale(i)
                Degré = Det_IndexDegré2(i)
                TableCoursAcc(Gamme, Degré).RenvChoisi = RenvChoisi
                For k = 0 To 4
                    TableCoursAcc(Gamme, Degré).Renversement(k) = (k = RenvChoisi)
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' A l'ouverture du menu du tableau, octave et renversement cochés selon l'accord en cours.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        ' Maj_TousAccordsMnContext1 a mis dans les Tag l'étiquette sous le menu.
        Dim ind As Integer = Val(Accord11_1.Tag)
        Dim Choix As CoursAcc = TableCoursAcc(Det_LigneTableGlobale(ind), Det_IndexDegré2(ind))
        Maj_Octave(ind)
        Renversement1.Checked = (Choix.RenvChoisi = 0)
        Renversement2.Checked = (Choix.RenvChoisi = 1)
        Renversement3.Checked = (Choix.RenvChoisi = 2)
        Renversement4.Checked = (Choix.RenvChoisi = 3)
        Renversement5.Checked = (Choix.RenvChoisi = 4)
    End Sub

    ''' <summary>
    ''' Enlève les marques du tableau des tonalités : ligne majeure et lignes mineures reprennent
    ''' leur couleur, et plus aucun accord n'est Marqué.
    ''' </summary>
    Private Sub RAZ_CouleurMarquée()
        Dim i As Integer

        If EnChargement = True Then Exit Sub

        For i = 0 To 20
            If Det_LigneTableGlobale(i) = 0 Then
                TabTons(i).BackColor = Couleur_Accord_Majeur
            Else
                TabTons(i).BackColor = Couleur_Accord_Mineur
            End If
            TabTons(i).ForeColor = Color.Black
            TableCoursAcc(Det_LigneTableGlobale(i), Det_IndexDegré2(i)).Marqué = False
        Next
    End Sub

    ''' <summary>
    ''' Les touches du clavier reprennent leur couleur et leur état « non jouée ».
    ''' </summary>
    Private Sub RAZ_CouleursPiano()
        If LabelPiano IsNot Nothing Then
            For Each Touche As Label In LabelPiano
                If InStr(Touche.Text, "#") <> 0 Then Touche.BackColor = Color.Black Else Touche.BackColor = Color.White
            Next
        End If
        Init_Dicpiano()
    End Sub

    ''' <summary>
    ''' Accord du tableau des tonalités cliqué (étiquette i, une fois Entrée_Gamme posée) : ses
    ''' substitutions et ses modulations.
    ''' </summary>
    Private Sub Maj_AccordTons(ByVal i As Integer)
        Maj_AccordTableau(TradAcc_LatAngl(Trim(TabTons(i).Text)), Entrée_Gamme, Det_IndexDegré2(i))
    End Sub

    ''' <summary>
    ''' Racine de la voix (note de basse et octave, ex. "e4") d'un accord posé dans Grid2 par
    ''' glisser-déposer : la note du renversement choisi pour l'accord source, à l'octave 3 décalée
    ''' de l'octave choisie. Sans choix (renversement 1, octave 0), la fondamentale à l'octave 3.
    ''' Source : onglet des cadences (CAD_LabelCours) ou tableau des tonalités (ligne OrigineAccord,
    ''' degré LabelCours, posés par TabTons_MouseDown).
    ''' </summary>
    Public Function Det_RacineChoisie(ByVal Acc As String) As String
        Dim Choix As CoursAcc = Nothing
        Dim Notes() As String
        Dim Renv As Integer = 0
        Dim Octave As Integer = 3

        If Flag_EcrDragDrop Then
            Select Case Val(TabControl2.SelectedTab.Tag)
                Case 0
                    If OrigineAccord <= Harmonie.Modes.MineurM Then Choix = TableCoursAcc(OrigineAccord, LabelCours)
                Case 1
                    Choix = CAD_TableCoursAcc(CAD_LabelCours)
            End Select
        End If
        If Choix IsNot Nothing Then
            Renv = Choix.RenvChoisi
            Octave = 3 + CInt(Val(Choix.Octave))
        End If

        Notes = Split(Trad_ListeNotesEnD(Det_NotesAccord(Trim(Acc)), "-"), "-")
        If Trim(Notes(0)) = "" Then Notes = {LCase(TradD(Split(Trim(Acc), " ")(0)))}
        ' Un renversement au-delà des notes de l'accord (4e renversement d'un accord de 3 sons)
        ' garde la fondamentale.
        If Renv > UBound(Notes) Then Renv = 0
        Return Trim(Notes(Renv)) & Trim(Str(Octave))
    End Function

#End Region

#Region "Substitutions"

    ''' <summary>
    ''' Substitutions de l'accord TableEventH(m, t, ct) : la table des substitutions est refaite
    ''' pour sa tonalité (majeure, relative mineure harmonique/mélodique/naturelle), puis
    ''' Maj_Substitutions remplit LabSubsti.
    ''' </summary>
    Private Sub Maj_SubstitutionsAccord(ByVal m As Integer, ByVal t As Integer, ByVal ct As Integer)
        Dim TonMaj As String
        Dim TonMin As String

        If Trim(TableEventH(m, t, ct).Accord) = "" Then Exit Sub

        TonMaj = Trim(Split(Det_RelativeMajeure2(TableEventH(m, t, ct).Mode), " ")(0))
        TonMin = UCaseBémol(NoteInterval(LCaseBémol(TonMaj), "6"))
        Maj_TableGlobalAccSubsti(TonMaj, TonMin, TonMin)

        Maj_Substitutions(m, t, ct)
    End Sub

    ''' <summary>
    ''' Clic sur un accord de Grid2 (ligne 1 à 12, colonne 1 à 60) : substitutions et modulations
    ''' de cet accord.
    ''' </summary>
    Private Sub Grid2_Click_Harmonie(Sender As Object, e As EventArgs) Handles Grid2.Click
        Dim Colonne As Integer = Grid2.MouseCol

        If Colonne < 1 Or Colonne > NbMesuresGrid2 Then Exit Sub
        If Grid2.MouseRow < 1 Then Exit Sub
        If Trim(Grid2.Cell(2, Colonne).Text) = "" Then Exit Sub

        Maj_SubstitutionsAccord(Colonne, 1, 1)
        Maj_ModulationRadioB2(Colonne)
    End Sub

    ''' <summary>
    ''' Accord cliqué dans un tableau (tonalités, cadences) : il prend la place TableEventH(0, 0, 0),
    ''' que la grille n'utilise pas, pour ses substitutions ; puis ses modulations.
    ''' Accord et Mode en notation anglaise ("A m", "A MinH").
    ''' </summary>
    Private Sub Maj_AccordTableau(ByVal Accord As String, ByVal Mode As String, ByVal Degré As Integer)
        If Trim(Accord) = "" Or Trim(Accord) = "___" Then Exit Sub

        Mode = TradAcc_LatAngl(Trim(Mode))
        TableEventH(0, 0, 0).Accord = Trim(Accord)
        TableEventH(0, 0, 0).Mode = Trim(Mode)
        TableEventH(0, 0, 0).Gamme = Trim(Mode)
        TableEventH(0, 0, 0).Tonalité = Trim(Mode)
        TableEventH(0, 0, 0).Degré = Degré
        TableEventH(0, 0, 0).Position = "---"

        Maj_SubstitutionsAccord(0, 0, 0)
        Maj_Modulations(Trim(Accord), Trim(Mode))
    End Sub

    ''' <summary>
    ''' Une substitution, ou un accord du chemin de modulation, se glisse dans Grid2 comme un accord
    ''' des tableaux ; Ctrl + clic l'écoute. Tonalité, gamme et degré d'une substitution sont ceux
    ''' de EventhSubsti, posés par Maj_Substitutions. Le pivot de la modulation est dans la
    ''' tonalité de Label32, les trois autres accords dans la nouvelle tonalité (Label79) ; leur
    ''' degré est leur place parmi les accords de cette tonalité.
    ''' </summary>
    Private Sub LabSubsti_MouseDown(sender As Object, e As MouseEventArgs) Handles Label46.MouseDown, Label47.MouseDown, Label49.MouseDown, Label39.MouseDown, Label4.MouseDown, Label34.MouseDown, Label7.MouseDown, Label200.MouseDown
        Dim Lab As Label = sender
        Dim i As Integer = Val(Lab.Tag)
        Dim Accord As String = Trim(Lab.Text)

        If Accord = "" Or Accord = "---" Or Accord = "N/A" Then Exit Sub
        If e.Button <> MouseButtons.Left Then Exit Sub

        If My.Computer.Keyboard.CtrlKeyDown = True Then
            If Me.ComboMidiOut.Items.Count > 0 Then
                JouerAccord(Accord)
            End If
            Exit Sub
        End If

        If LabModulat.Contains(Lab) Then
            Dim Tonalité As String = Trim(If(i = 0, Label32.Text, Label79.Text))
            Dim Mots() As String = Split(Tonalité, " ")
            Entrée_Tonalité = Det_RelativeMajeure2(Tonalité)
            Entrée_Gamme = Tonalité
            Entrée_Mode = Tonalité
            LabelCours = 0
            For Typ As Integer = 3 To 4
                Dim Accords() As String = Split(Mode3(Mots(0), Mots(UBound(Mots)), Typ, False), "-")
                If Array.IndexOf(Accords, Accord) >= 0 Then LabelCours = Array.IndexOf(Accords, Accord)
            Next
        Else
            Entrée_Tonalité = Trim(EventhSubsti(i).Tonalité)
            Entrée_Gamme = Trim(EventhSubsti(i).Gamme)
            Entrée_Mode = Trim(EventhSubsti(i).Mode)
            LabelCours = EventhSubsti(i).Degré
        End If
        Entrée_Accord = Accord

        Lab.DoDragDrop(Lab.Text, DragDropEffects.Copy Or DragDropEffects.Move)
    End Sub

    Private Sub LabSubsti_MouseUp(sender As Object, e As MouseEventArgs) Handles Label46.MouseUp, Label47.MouseUp, Label49.MouseUp, Label39.MouseUp, Label4.MouseUp, Label34.MouseUp, Label7.MouseUp, Label200.MouseUp
        If AccordAEtéJoué Then
            CouperJouerAccord2()
            AccordAEtéJoué = False
        End If
        RAZ_AffNoteAcc()
    End Sub

#End Region

#Region "Modulations"

    ''' <summary>
    ''' Type d'accords (3 ou 4 notes) des tonalités voisines : Grid5 est refaite pour l'accord pivot.
    ''' </summary>
    Private Sub ComboBox9_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox9.SelectedIndexChanged
        If EnChargement = True Then Exit Sub
        Maj_Modulations(Trim(Label33.Text), Trim(Label32.Text))
    End Sub

    ''' <summary>
    ''' Remplit l'onglet des modulations pour un accord : Label33 = accord pivot, Label32 = sa
    ''' tonalité ("C Maj"), Grid5 = les tonalités voisines qui contiennent l'accord.
    ''' </summary>
    Private Sub Maj_Modulations(ByVal Accord As String, ByVal Tonalité As String)
        Dim r As Integer
        Dim Mots() As String = Split(Trim(Tonalité), " ")

        Label33.Text = Trim(Accord)
        Label32.Text = Trim(UCaseBémol(TradAcc_LatAngl(Mots(0))) & " " & Mots(UBound(Mots)))

        EffacerTonVoisins()
        For r = 2 To Grid5.Rows - 1
            Grid5.Cell(r, 0).Text = ""
        Next
        Maj_TonsVoisins(Trim(Accord))
        ' Maj_TonsVoisins a mis TabNotes en majuscules ; la tessiture et les intervalles des
        ' accords la lisent en minuscules.
        Maj_TabNotes_Minus("#")

        For r = 0 To 3
            LabModulat(r).Text = "---"
        Next
        Label79.Text = ""
    End Sub

    ''' <summary>
    ''' Accord posé ou cliqué dans Grid2 à la colonne Colonne : l'onglet des modulations le prend
    ''' comme accord pivot, dans la gamme de l'accord.
    ''' </summary>
    Private Sub Maj_ModulationRadioB2(ByVal Colonne As Integer)
        If Colonne < 1 Or Colonne > NbMesuresGrid2 Then Exit Sub
        If Trim(TableEventH(Colonne, 1, 1).Accord) = "" Then Exit Sub

        Maj_Modulations(TableEventH(Colonne, 1, 1).Accord, TableEventH(Colonne, 1, 1).Mode)
    End Sub

    ''' <summary>
    ''' Clic sur un accord de Grid5 (tonalité voisine) : le chemin de modulation est l'accord pivot
    ''' (LabModulat 0), l'accord cliqué (LabModulat 1), puis la cadence V7 - I de la nouvelle
    ''' tonalité (LabModulat 2 et 3). Tonalité : "G Maj", "E MinH", "D MinM".
    ''' </summary>
    Private Sub Maj_Cadence(ByVal Accord As String, ByVal Tonalité As String)
        Dim Mots() As String = Split(Trim(Tonalité), " ")
        Dim Septièmes() As String
        Dim Triades() As String
        Dim c As Integer

        If UBound(Mots) < 1 Then Exit Sub

        Septièmes = Split(Mode3(Trim(Mots(0)), Trim(Mots(1)), 4, False), "-")
        Triades = Split(Mode3(Trim(Mots(0)), Trim(Mots(1)), 3, False), "-")

        LabModulat(2).Text = Trim(Septièmes(4))
        LabModulat(3).Text = Trim(Triades(0))

        Effacerselections()
        For c = 1 To Grid5.Cols - 1
            If Trim(Grid5.Cell(LigneCoursGrid5, c).Text) = Trim(Accord) Then
                Grid5.Cell(LigneCoursGrid5, c).BackColor = Couleur_Accord_Marqué
            End If
        Next
    End Sub

    ''' <summary>
    ''' Index dans ComboBox1 de la tonalité à l'intervalle Typ ("4" quarte, "5" quinte) au-dessus de
    ''' Modulation (note en minuscules, "c", "bb", "do"). -1 si elle n'y est pas.
    ''' </summary>
    Private Function Det_Modulation(ByVal Modulation As String, ByVal Typ As String) As Integer
        Dim i As Integer
        Dim Cible As String
        Dim Ton As String

        Cible = Det_TonStandardMaj(UCaseBémol(NoteInterval(Trim(Modulation), Typ)))

        For i = 0 To ComboBox1.Items.Count - 1
            Ton = Split(Trim(ComboBox1.Items(i).ToString), " ")(0)
            If TradAcc_LatAngl(Ton) = Cible Then Return i
        Next

        Return -1
    End Function

#End Region

End Class
