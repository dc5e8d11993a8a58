Imports FlexCell

Partial Public Class Form1

    ' Edition de Grid2 : écriture, annulation, couper / copier / coller, zoom, délimiteurs.
    ' Grid2 : ligne 1 marqueurs, 2 accords, 3 répétitions, 4 à 10 variations 1 à 7, 11 gamme,
    ' 12 racine ; colonnes 1 à 60. TableEventH(colonne, 1, 1) porte l'accord de chaque colonne.

    Private TContext1 As New TContexte
    Private Largeur_Zoom As Integer
    Private Largeur_ZoomGrid2 As Integer
    Private EtatSplit3 As Integer

    ' Pile des sauvegardes d'annulation : chaque SAUV_Annuler empile les colonnes d'avant la
    ' modification, MAj_Annuler dépile la dernière. TZAnnulation désigne la dernière sauvegarde.
    Private PileAnnulation As New List(Of List(Of TamponCopie))

    ' Une colonne sauvegardée, avec ce que TamponCopie ne garde pas.
    Private Class TamponAnnulation
        Inherits TamponCopie
        Public Racine As String
        Public Répet As String
        Public NumMagnéto As Integer
    End Class

    '**********************************************************************************
    '                               ECRITURE D'UN ACCORD
    ' Entrée_Tonalité, Entrée_Gamme et Entrée_Mode sont renseignés par l'appelant (onglet source
    ' ou colonne du menu contextuel). Le degré vient de CAD_LabelCours (onglet Progressions ou menu
    ' contextuel) ou de LabelCours (onglet Gammes d'Accords).
    '**********************************************************************************
    Private Sub EcritureAccordDsGrid2(ByVal Accord As String, ByVal Colonne As Integer)
        Dim Acc As String
        Dim Degré As Integer
        Dim Nouveau As Boolean

        Acc = Trim(Accord)
        ' Les accords sont gardés en notation anglaise ; la grille les montre traduits.
        If Langue = "fr" Then Acc = Trim(TradAcc_LatAngl(Acc))

        DerGridCliquée = GridCours.Grid2
        Nouveau = Trim(Grid2.Cell(2, Colonne).Text) = ""

        If Flag_EcrDragDrop = False Or TabControl2.SelectedTab.Tag = 1 Then
            ' Menu contextuel (degré de la colonne) ou onglet des cadences.
            Degré = CAD_LabelCours
            If Flag_EcrDragDrop Then Entrée_Mode = Entrée_Gamme
        Else
            ' Onglets Gammes d'Accords et Substitutions : degré posé par l'étiquette source.
            Degré = LabelCours
        End If

        TableEventH(Colonne, 1, 1).Ligne = 1
        TableEventH(Colonne, 1, 1).Position = Trim(Str(Colonne)) & ".1.1"
        TableEventH(Colonne, 1, 1).NumAcc = Colonne
        TableEventH(Colonne, 1, 1).Accord = Acc
        TableEventH(Colonne, 1, 1).Tonalité = Trim(Entrée_Tonalité)
        TableEventH(Colonne, 1, 1).Mode = Trim(Entrée_Mode)
        TableEventH(Colonne, 1, 1).Gamme = Trim(Entrée_Gamme)
        TableEventH(Colonne, 1, 1).Degré = Degré
        ' Racine de la voix : renversement et octave choisis pour l'accord source (ex. "g3").
        TableEventH(Colonne, 1, 1).Racine = Det_RacineChoisie(Acc)
        TableEventH(Colonne, 1, 1).Marqueur = Trim(Grid2.Cell(LigneMarqueurGrid2, Colonne).Text)
        If Nouveau Then
            ' Une nouvelle colonne prend la variation 1 ; un accord remplacé garde la sienne.
            TableEventH(Colonne, 1, 1).NumMagnéto = 0
            TableEventH(Colonne, 1, 1).Répet = "1"
        End If

        Aff_ColonneGrid2(Colonne)
        Grid2.Refresh()

    End Sub

    ''' <summary>
    ''' Montre dans Grid2 la colonne telle que TableEventH(Colonne, 1, 1) la décrit : marqueur,
    ''' accord, répétition, variation, gamme et racine, avec les couleurs de la tonalité.
    ''' </summary>
    Private Sub Aff_ColonneGrid2(ByVal Colonne As Integer)
        Dim Tab_Tonalité() As String

        Grid2.AutoRedraw = False

        Grid2.Cell(LigneMarqueurGrid2, Colonne).Text = Trim(TableEventH(Colonne, 1, 1).Marqueur)
        If Trim(TableEventH(Colonne, 1, 1).Marqueur) <> "" Then
            Grid2.Cell(LigneMarqueurGrid2, Colonne).BackColor = Color.AliceBlue
            Grid2.Cell(LigneMarqueurGrid2, Colonne).ForeColor = Color.Red
        End If

        Grid2.Cell(2, Colonne).Alignment = AlignmentEnum.CenterCenter
        Grid2.Cell(LigneGammeGrid2, Colonne).Alignment = AlignmentEnum.CenterCenter
        Grid2.Cell(2, Colonne).Text = TradEventHLat(Trim(TableEventH(Colonne, 1, 1).Accord))
        Grid2.Cell(LigneRépetGrid2, Colonne).Text = Trim(Convert.ToString(TableEventH(Colonne, 1, 1).Répet))
        Grid2.Cell(LigneGammeGrid2, Colonne).Text = TradEventHLat(Trim(TableEventH(Colonne, 1, 1).Gamme))
        Grid2.Cell(LigneRacineGrid2, Colonne).Text = Trim(TableEventH(Colonne, 1, 1).Racine)

        ' Même coloriage que Maj_Grilles : la colonne 1 (mode forcé) en rouge et jaune.
        If Colonne = 1 Then
            Grid2.Cell(2, Colonne).BackColor = Color.Red
            Grid2.Cell(2, Colonne).ForeColor = Color.Yellow
            Grid2.Cell(LigneGammeGrid2, Colonne).BackColor = Color.Red
            Grid2.Cell(LigneGammeGrid2, Colonne).ForeColor = Color.Yellow
        Else
            Tab_Tonalité = Split(Det_RelativeMajeure2(TableEventH(Colonne, 1, 1).Tonalité), " ")
            Grid2.Cell(2, Colonne).BackColor = DicoCouleur(Trim(Tab_Tonalité(0)))
            Grid2.Cell(2, Colonne).ForeColor = DicoCouleurLettre(Trim(Tab_Tonalité(0)))
            Grid2.Cell(LigneGammeGrid2, Colonne).BackColor = DicoCouleur(Trim(Tab_Tonalité(0)))
            Grid2.Cell(LigneGammeGrid2, Colonne).ForeColor = DicoCouleurLettre(Trim(Tab_Tonalité(0)))
        End If

        ChoixVariationGrid2(Colonne, Colonne, TableEventH(Colonne, 1, 1).NumMagnéto + 4)

        Grid2.AutoRedraw = True
    End Sub

    ''' <summary>
    ''' Chaque colonne avec un accord a une et une seule variation (0 à 6) ; une colonne sans accord
    ''' n'en montre aucune.
    ''' </summary>
    Private Sub CtrlConsistVar()
        Dim c As Integer

        For c = 1 To NbMesuresGrid2
            If Trim(Grid2.Cell(2, c).Text) <> "" Then
                If TableEventH(c, 1, 1).NumMagnéto < 0 Or TableEventH(c, 1, 1).NumMagnéto > 6 Then TableEventH(c, 1, 1).NumMagnéto = 0
                ChoixVariationGrid2(c, c, TableEventH(c, 1, 1).NumMagnéto + 4)
            Else
                Grid2.Range(4, c, 10, c).BackColor = Color.White
            End If
        Next
    End Sub

    ''' <summary>
    ''' Ligne 4 à 10 de Grid2 = variation 1 à 7. La ligne choisie prend la couleur de l'onglet de
    ''' la variation dans les colonnes Col1 à Col2, et TableEventH.NumMagnéto reçoit Ligne - 4.
    ''' </summary>
    Private Sub ChoixVariationGrid2(ByVal Col1 As Integer, ByVal Col2 As Integer, ByVal Variation As Integer)
        Dim c, l As Integer

        For c = Col1 To Col2
            For l = 4 To 10
                If l = Variation Then
                    Grid2.Cell(l, c).BackColor = TabCoulMagneto(l - 4)
                Else
                    Grid2.Cell(l, c).BackColor = Color.White
                End If
            Next
            TableEventH(c, 1, 1).NumMagnéto = Variation - 4
        Next
    End Sub

    Private Sub VérouillerGrid2()
        Grid2.Range(1, 1, Grid2.Rows - 1, Grid2.Cols - 1).Locked = True
    End Sub
    Private Sub DéVérouillerGrid2()
        Grid2.Range(1, 1, Grid2.Rows - 1, Grid2.Cols - 1).Locked = False
    End Sub

    '**********************************************************************************
    '                       LISTES POUSSÉES VERS LES EDITEURS
    ' Une entrée par colonne, dans l'ordre des colonnes : "position,valeur" séparées par ";",
    ' la position étant "colonne.1.1". Ex. Det_ListAcc = "1.1.1,C;5.1.1,G 7".
    '**********************************************************************************
    Private Function Det_ListeColonnes(ByVal Ligne As Integer, ByVal Valeur As Func(Of Integer, String)) As String
        Dim Liste As New List(Of String)
        For c As Integer = 1 To NbMesuresGrid2
            If Trim(Grid2.Cell(Ligne, c).Text) <> "" Then
                Liste.Add(Trim(Str(c)) & ".1.1," & Trim(Valeur(c)))
            End If
        Next
        Return String.Join(";", Liste)
    End Function
    Private Function Det_ListAcc() As String
        Return Det_ListeColonnes(2, Function(c) TableEventH(c, 1, 1).Accord)
    End Function
    Private Function Det_ListGam() As String
        Return Det_ListeColonnes(2, Function(c) TableEventH(c, 1, 1).Gamme)
    End Function
    Private Function Det_ListMarq() As String
        ' Un marqueur peut se trouver dans une colonne sans accord.
        Return Det_ListeColonnes(1, Function(c) Grid2.Cell(LigneMarqueurGrid2, c).Text)
    End Function
    Private Function Det_ListTon() As String
        Return Det_ListeColonnes(2, Function(c) TableEventH(c, 1, 1).Tonalité)
    End Function

    ''' <summary>
    ''' Position ("colonne.1.1") du dernier accord de la grille.
    ''' </summary>
    Private Function Det_DerNoteCycle2() As String
        Return Trim(Str(Det_NumDerAccord())) & ".1.1"
    End Function

    ''' <summary>
    ''' Index (0 = C … 11 = B) de la tonique de la tonalité de la première colonne.
    ''' </summary>
    Private Function Det_TonInitial() As Integer
        Dim Notes() As String = {"C", "C#", "D", "D#", "E", "F", "F#", "G", "G#", "A", "A#", "B"}
        Dim Ton() As String = Split(Trim(TableEventH(1, 1, 1).Tonalité), " ")
        Return Array.IndexOf(Notes, TradD(Ton(0)))
    End Function

    ''' <summary>
    ''' Vide les colonnes Col1 à Col2 : cellules de Grid2 (lignes 1 à 12) et TableEventH.
    ''' </summary>
    Private Sub Effacer_Grid2_3(ByVal Col1 As Integer, ByVal Col2 As Integer)
        Dim c, l As Integer

        Grid2.AutoRedraw = False
        For c = Col1 To Col2
            For l = 1 To Grid2.Rows - 1
                Grid2.Cell(l, c).Text = ""
                Grid2.Cell(l, c).BackColor = Color.White
                Grid2.Cell(l, c).ForeColor = Color.Black
            Next

            TableEventH(c, 1, 1).Ligne = -1
            TableEventH(c, 1, 1).Position = ""
            TableEventH(c, 1, 1).Accord = ""
            TableEventH(c, 1, 1).Tonalité = ""
            TableEventH(c, 1, 1).Mode = ""
            TableEventH(c, 1, 1).Gamme = ""
            TableEventH(c, 1, 1).Marqueur = ""
            TableEventH(c, 1, 1).Degré = 0
            TableEventH(c, 1, 1).Détails = ""
            TableEventH(c, 1, 1).Racine = ""
            TableEventH(c, 1, 1).Répet = ""
            TableEventH(c, 1, 1).NumAcc = 0
            TableEventH(c, 1, 1).NumMagnéto = 0
        Next
        Grid2.AutoRedraw = True
        Grid2.Refresh()
    End Sub

    '**********************************************************************************
    '                               ANNULATION
    '**********************************************************************************

    ''' <summary>
    ''' Garde les colonnes Col1 à Col2 avant une modification. Une colonne avec accord est gardée
    ''' entière (Mesure_Effacer = -1) ; une colonne vide est notée à effacer (Mesure_Effacer =
    ''' colonne). L'entrée 0 porte Nb_Items, l'index de la dernière entrée.
    ''' </summary>
    Private Sub SAUV_Annuler(ByVal Col1 As Integer, ByVal Col2 As Integer)
        Dim c As Integer
        Dim Sauv As New List(Of TamponCopie)

        For c = Col1 To Col2
            Dim T As New TamponAnnulation With {
                .Actif = True,
                .m = c,
                .t = 1,
                .ct = 1,
                .Décalage = c - Col1,
                .Marqueur = Trim(Grid2.Cell(LigneMarqueurGrid2, c).Text)}

            If Trim(Grid2.Cell(2, c).Text) <> "" Then
                T.Mesure_Effacer = -1
                T.Accord = TableEventH(c, 1, 1).Accord
                T.Gamme = TableEventH(c, 1, 1).Gamme
                T.Mode = TableEventH(c, 1, 1).Mode
                T.Tonalité = TableEventH(c, 1, 1).Tonalité
                T.Degré = TableEventH(c, 1, 1).Degré
                T.Détails = TableEventH(c, 1, 1).Détails
                T.Racine = TableEventH(c, 1, 1).Racine
                T.Répet = Trim(Grid2.Cell(LigneRépetGrid2, c).Text)
                T.NumMagnéto = TableEventH(c, 1, 1).NumMagnéto
            Else
                T.Mesure_Effacer = c
            End If
            Sauv.Add(T)
        Next

        If Sauv.Count = 0 Then Exit Sub
        Sauv(0).Nb_Items = Sauv.Count - 1

        PileAnnulation.Add(Sauv)
        TZAnnulation = Sauv
        ZAnnulation_FirstCol = Col1
        ZAnnulation_Valide = True

        ' La répétition du dernier accord est choisie par l'utilisateur : Maj_Répétition la remet
        ' tant que le dernier accord reste dans cette colonne.
        ColAncienDerAcc = Det_NumDerAccord()
        ReptAncienDerAcc = Trim(Grid2.Cell(LigneRépetGrid2, ColAncienDerAcc).Text)
    End Sub

    ''' <summary>
    ''' Remet les colonnes de la dernière sauvegarde, puis met à jour répétitions, variations et
    ''' éditeurs.
    ''' </summary>
    Private Sub MAj_Annuler()
        Dim Sauv As List(Of TamponCopie)

        If PileAnnulation.Count = 0 Then Exit Sub

        Sauv = PileAnnulation(PileAnnulation.Count - 1)
        PileAnnulation.RemoveAt(PileAnnulation.Count - 1)

        For Each T As TamponAnnulation In Sauv
            Effacer_Grid2_3(T.m, T.m)
            TableEventH(T.m, 1, 1).Marqueur = T.Marqueur
            If T.Mesure_Effacer = -1 Then
                TableEventH(T.m, 1, 1).Ligne = 1
                TableEventH(T.m, 1, 1).Position = Trim(Str(T.m)) & ".1.1"
                TableEventH(T.m, 1, 1).NumAcc = T.m
                TableEventH(T.m, 1, 1).Accord = T.Accord
                TableEventH(T.m, 1, 1).Gamme = T.Gamme
                TableEventH(T.m, 1, 1).Mode = T.Mode
                TableEventH(T.m, 1, 1).Tonalité = T.Tonalité
                TableEventH(T.m, 1, 1).Degré = T.Degré
                TableEventH(T.m, 1, 1).Détails = T.Détails
                TableEventH(T.m, 1, 1).Racine = T.Racine
                TableEventH(T.m, 1, 1).Répet = T.Répet
                TableEventH(T.m, 1, 1).NumMagnéto = T.NumMagnéto
                Aff_ColonneGrid2(T.m)
            Else
                Grid2.Cell(LigneMarqueurGrid2, T.m).Text = T.Marqueur
            End If
        Next

        If PileAnnulation.Count > 0 Then
            TZAnnulation = PileAnnulation(PileAnnulation.Count - 1)
            ZAnnulation_FirstCol = TZAnnulation(0).m
        Else
            ZAnnulation_Valide = False
        End If

        ColAncienDerAcc = Det_NumDerAccord()
        ReptAncienDerAcc = Trim(Grid2.Cell(LigneRépetGrid2, ColAncienDerAcc).Text)
        Maj_CopieAcc(Sauv(0).m)
        Grid2.Refresh()
    End Sub

    '**********************************************************************************
    '                       COUPER / COPIER / COLLER
    '**********************************************************************************

    ''' <summary>
    ''' Vide les colonnes sélectionnées, après Grid2.Selection.CutData (Effacer).
    ''' </summary>
    Private Sub CouperClip()
        Effacer_Grid2_3(Grid2.Selection.FirstCol, Grid2.Selection.LastCol)
    End Sub

    ''' <summary>
    ''' Garde dans ClipEdit les colonnes sélectionnées ; une colonne vide a Ligne = -1.
    ''' </summary>
    Private Sub Copier_Grid2()
        Dim c As Integer
        Dim Ev As EventH

        ClipEdit = New List(Of EventH)
        For c = Grid2.Selection.FirstCol To Grid2.Selection.LastCol
            If Trim(Grid2.Cell(2, c).Text) <> "" Then
                Ev = TableEventH(c, 1, 1)
                Ev.Répet = Trim(Grid2.Cell(LigneRépetGrid2, c).Text)
            Else
                Ev = New EventH With {.Ligne = -1}
            End If
            Ev.Marqueur = Trim(Grid2.Cell(LigneMarqueurGrid2, c).Text)
            ClipEdit.Add(Ev)
        Next
    End Sub

    ''' <summary>
    ''' Ecrit ClipEdit à partir de la première colonne sélectionnée, sans dépasser la colonne 60.
    ''' La colonne 1 garde toujours un accord.
    ''' </summary>
    Private Sub Coller_Grid2()
        Dim c, Col1, Col2 As Integer
        Dim Ev As EventH

        If ClipEdit Is Nothing OrElse ClipEdit.Count = 0 Then Exit Sub

        Col1 = Grid2.Selection.FirstCol
        Col2 = Math.Min(NbMesuresGrid2, Col1 + ClipEdit.Count - 1)

        SAUV_Annuler(Col1, Col2)

        For c = Col1 To Col2
            Ev = ClipEdit(c - Col1)
            If Ev.Ligne = -1 Then
                If c > 1 Then
                    Effacer_Grid2_3(c, c)
                    TableEventH(c, 1, 1).Marqueur = Ev.Marqueur
                    Grid2.Cell(LigneMarqueurGrid2, c).Text = Ev.Marqueur
                End If
            Else
                Ev.Position = Trim(Str(c)) & ".1.1"
                Ev.NumAcc = c
                TableEventH(c, 1, 1) = Ev
                Aff_ColonneGrid2(c)
            End If
        Next

        ColAncienDerAcc = Det_NumDerAccord()
        ReptAncienDerAcc = Trim(Grid2.Cell(LigneRépetGrid2, ColAncienDerAcc).Text)
        Maj_CopieAcc(Col1)
        Grid2.Refresh()
    End Sub

    Private Sub CouperToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CouperToolStripMenuItem.Click, CouperToolStripMenuItem1.Click
        Select Case OngletCours_Edition
            Case 0
                ' Copier, puis effacer comme Edition > Effacer (qui refuse la colonne 1).
                Copier_Grid2()
                EffacerToolStripMenuItem_Click(sender, e)
        End Select
    End Sub

    Private Sub CopierToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopierToolStripMenuItem.Click, CopierToolStripMenuItem1.Click
        Select Case OngletCours_Edition
            Case 0
                Copier_Grid2()
        End Select
    End Sub

    Private Sub CollerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CollerToolStripMenuItem.Click, CollerToolStripMenuItem1.Click
        Select Case OngletCours_Edition
            Case 0
                Coller_Grid2()
        End Select
    End Sub

    '**********************************************************************************
    '                               SOURIS SUR GRID2
    '**********************************************************************************

    Private Sub Grid2_MouseDown(sender As Object, e As MouseEventArgs) Handles Grid2.MouseDown
        Dim Col As Integer = Grid2.MouseCol

        TMarqueur.Visible = False
        TMarqueur2.Visible = False
        DerGridCliquée = GridCours.Grid2

        If Col < 1 Or Col > NbMesuresGrid2 Then Exit Sub
        SauveMouseColGrid2 = Col

        If e.Button = MouseButtons.Right Then
            ' Le clic droit hors de la sélection sélectionne la colonne cliquée.
            If Col < Grid2.Selection.FirstCol Or Col > Grid2.Selection.LastCol Then Grid2.Cell(2, Col).SetFocus()

            MenuContextGrid2Grid3(Col, 1, 1)
            ContextMenu3Accord.Visible = Trim(Grid2.Cell(2, Col).Text) <> ""
            ToolStripSeparator7.Visible = ContextMenu3Accord.Visible
            ContextMenuStrip3.Show(Grid2, e.Location)
        End If
    End Sub

    Private Sub Grid2_MouseUp(sender As Object, e As MouseEventArgs) Handles Grid2.MouseUp
        Dim Col As Integer = Grid2.MouseCol
        Dim Lig As Integer = Grid2.MouseRow

        If e.Button <> MouseButtons.Left Then Exit Sub
        If Col < 1 Or Col > NbMesuresGrid2 Then Exit Sub
        If Grid2.Selection.FirstCol <> Grid2.Selection.LastCol Then Exit Sub

        Select Case Lig
            Case 1
                ' Marqueur : validé par Entrée (TMarqueur_KeyPress → EcritureMarqueur).
                Aff_EditeurGrid2(TMarqueur, Lig, Col)
            Case 3
                ' Répétition : validée par Entrée (TMarqueur2_KeyPress → EcritureMarqueur2).
                If Trim(Grid2.Cell(2, Col).Text) <> "" Then Aff_EditeurGrid2(TMarqueur2, Lig, Col)
            Case 4 To 10
                ' Variation 1 à 7 de l'accord de la colonne.
                If Trim(Grid2.Cell(2, Col).Text) <> "" Then
                    SAUV_Annuler(Col, Col)
                    ChoixVariationGrid2(Col, Col, Lig)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Place l'éditeur sur la cellule (Lig, Col) de Grid2 avec le texte de la cellule.
    ''' </summary>
    Private Sub Aff_EditeurGrid2(ByVal Editeur As TextBox, ByVal Lig As Integer, ByVal Col As Integer)
        Dim x, y, i As Integer

        x = Grid2.Column(0).Width
        For i = Grid2.LeftCol To Col - 1
            x += Grid2.Column(i).Width
        Next
        y = 0
        For i = 0 To Lig - 1
            y += Grid2.Row(i).Height
        Next

        Editeur.Location = New Point(Grid2.Left + x, Grid2.Top + y)
        Editeur.Size = New Size(Grid2.Column(Col).Width, Grid2.Row(Lig).Height)
        Editeur.Text = Trim(Grid2.Cell(Lig, Col).Text)
        Editeur.Visible = True
        Editeur.BringToFront()
        Editeur.Focus()
        Editeur.SelectAll()
    End Sub

    '**********************************************************************************
    '                               ZOOM ET DELIMITEURS
    '**********************************************************************************

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Button1_Click_3(sender, e)
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Button2_Click_2(sender, e)
    End Sub

    Private Sub Début_ValueChanged(sender As Object, e As EventArgs) Handles Début.ValueChanged, Début.TextChanged
        Cohérence_Délim()
        TextBox2.Text = Calcul_Durée()
    End Sub

    Private Sub Terme_ValueChanged(sender As Object, e As EventArgs) Handles Terme.ValueChanged, Terme.TextChanged
        Cohérence_Délim()
        TextBox2.Text = Calcul_Durée()
    End Sub

End Class
