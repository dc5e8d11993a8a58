Imports System.IO

Partial Public Class Form1

    ' Fichiers projet : Nouveau, Ouvrir, Enregistrer, Quitter.

    ' Retour = "OK" quand un nouveau projet est demandé, RetourSTR = sa signature (lus par
    ' NouveauAvecSignatireToolStripMenuItem_Click).
    Private Retour As String = ""
    Private RetourSTR As String = ""

    ' Texte du projet au dernier Nouveau, Ouvrir ou Enregistrer : NouveauConfirm ne demande
    ' d'enregistrer que si le projet en cours en diffère.
    Private ProjetEnregistré As String = ""

    '------------------------------------ MENUS --------------------------------------------

    Private Sub Standard_Click(sender As Object, e As EventArgs) Handles Standard.Click
        Button11_Click_3(sender, e)
    End Sub

    Private Sub Quick_Blues_Click(sender As Object, e As EventArgs) Handles Quick_Blues.Click
        NouveauProjet()
        If Retour <> "OK" Then Exit Sub
        ' OK : le blues dans la tonalité choisie ; Annuler laisse le projet tel que Nouveau l'a laissé.
        Cacher_FormTransparents()
        If QuickBlues.ShowDialog() = DialogResult.OK Then
            ComboBox1.SelectedIndex = QuickBlues.ComboBox1.SelectedIndex
            EcritureBlues()
        End If
    End Sub

    Private Sub QuitterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles QuitterToolStripMenuItem.Click
        ' Form1_FormClosing pose la question d'enregistrement ; Form1_FormClosed écrit le registre,
        ' ferme le MIDI et efface le dossier temporaire.
        Me.Close()
    End Sub

    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Comme Nouveau et Ouvrir : Oui enregistre puis quitte, Non quitte, Annuler reste.
        Select Case NouveauConfirm()
            Case MsgBoxResult.Yes
                Enregistrer()
            Case MsgBoxResult.Cancel
                e.Cancel = True
        End Select
    End Sub

    Private Sub Form1_Shown_Projet(sender As Object, e As EventArgs) Handles Me.Shown
        ' Projet de départ : rien à enregistrer tant qu'il n'est pas modifié.
        If ProjetEnregistré = "" Then ProjetEnregistré = Det_TexteProjet()
    End Sub

    '------------------------------------ NOUVEAU ------------------------------------------

    Private Function NouveauConfirm() As MsgBoxResult
        If Det_TexteProjet() = ProjetEnregistré Then Return MsgBoxResult.No
        Cacher_FormTransparents()
        If LangueIHM = "fr" Then
            Return MsgBox("Le projet en cours a été modifié. Voulez-vous l'enregistrer ?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "HyperArp")
        Else
            Return MsgBox("The current project has changed. Do you want to save it?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "HyperArp")
        End If
    End Function

    Private Sub NouveauProjet()
        Retour = "OK"
        Select Case NouveauConfirm()
            Case MsgBoxResult.Yes
                Enregistrer()
            Case MsgBoxResult.Cancel
                Retour = ""
        End Select
        RetourSTR = "4/4"
        NouveauAvecSignatireToolStripMenuItem_Click(Nothing, Nothing)
        If Retour = "OK" Then
            ' Le nouveau projet n'a pas de fichier : Enregistrer demandera un nom.
            FichierEnreg = ""
            IndicateurEnreg = False
            Me.Text = "HyperArp"
            ProjetEnregistré = Det_TexteProjet()
        End If
    End Sub

    ''' <summary>
    ''' Douze mesures de blues dans la tonalité de ComboBox1, écrites comme ForçageAccordBase écrit
    ''' l'accord de départ : I7 quatre mesures, IV7 deux, I7 deux, puis V7, IV7, I7 et V7 une
    ''' chacune. Les répétitions (ligne 3) suivent l'écart entre les accords ; la plage couvre les
    ''' douze mesures.
    ''' </summary>
    Private Sub EcritureBlues()
        Dim Degrés() As Integer = {0, 3, 0, 4, 3, 0, 4}
        Dim Colonnes() As Integer = {1, 5, 7, 9, 10, 11, 12}
        Dim Nom As String = Trim(ComboBox1.Text)

        If Langue = "fr" Then Nom = TradAcc_LatAngl(Nom)
        Entrée_Tonalité = Trim(Split(Nom, " ")(0) & " Maj")
        Entrée_Gamme = Entrée_Tonalité
        Entrée_Mode = Entrée_Gamme
        TabControl2.SelectedIndex = 0
        Flag_EcrDragDrop = True

        For i As Integer = 0 To 6
            LabelCours = Degrés(i)
            ' L'accord de trois sons du degré (majeur pour I, IV et V) avec sa septième mineure.
            EcritureAccordDsGrid2(TableGlobalAcc(0, 0, Degrés(i)) & " 7", Colonnes(i))
        Next
        Maj_CopieAcc(1)
        Terme.Value = 12
    End Sub

    '------------------------------------ OUVRIR -------------------------------------------

    ''' <summary>
    ''' Ouvre FichierEntréSurClic s'il est donné (fichier passé au démarrage), sinon le demande ;
    ''' la lecture est celle de Ouvrir.
    ''' </summary>
    Private Sub Ouvrir2()
        Ouvrir()
        FichierEntréSurClic = ""
        ' La racine des accords (ligne 12) vient de ListRacines ; elle est recalculée quand le
        ' fichier ne la donne pas.
        For c As Integer = 1 To NbMesuresGrid2
            If TableEventH(c, 1, 1).Ligne <> -1 Then
                If Trim(Grid2.Cell(LigneRacineGrid2, c).Text) = "" Then Grid2.Cell(LigneRacineGrid2, c).Text = Det_RacineChoisie(TableEventH(c, 1, 1).Accord)
                TableEventH(c, 1, 1).Racine = Trim(Grid2.Cell(LigneRacineGrid2, c).Text)
            End If
        Next
        If FichierOuvrir <> "" Then ProjetEnregistré = Det_TexteProjet()
    End Sub

    '------------------------------------ ENREGISTRER --------------------------------------

    ''' <summary>
    ''' Ecrit FichierEnreg : une ligne par enregistrement lu par Ouvrir, champs séparés par des
    ''' virgules, chaque ligne entourée d'un caractère à chaque bout (WriteLine met des guillemets,
    ''' que ReadLine enlève).
    ''' </summary>
    Private Sub EnregistrerSous()
        Dim Lignes As List(Of String) = Det_LignesProjet()
        Dim NumFich As Integer = FreeFile()

        Try
            FileOpen(NumFich, FichierEnreg, OpenMode.Output)
            For Each Ligne As String In Lignes
                WriteLine(NumFich, Ligne)
            Next
            FileClose(NumFich)
            ProjetEnregistré = Join(Lignes.ToArray, vbCrLf)

        Catch ex As Exception
            FileClose(NumFich)
            If LangueIHM = "fr" Then
                MessageHV.PTitre = "Avertissement"
                MessageHV.PContenuMess = "Erreur interne : procédure EnregistrerSous : " & ex.Message
            Else
                MessageHV.PTitre = "Warning"
                MessageHV.PContenuMess = "Internal Error : procédure EnregistrerSous : " & ex.Message
            End If
            MessageHV.PTypBouton = "OK"
            Cacher_FormTransparents()
            MessageHV.ShowDialog()
        End Try
    End Sub

    Private Function Det_TexteProjet() As String
        Return Join(Det_LignesProjet().ToArray, vbCrLf)
    End Function

    ''' <summary>Les lignes du fichier projet, dans l'ordre des cas de Ouvrir.</summary>
    Private Function Det_LignesProjet() As List(Of String)
        Dim Lignes As New List(Of String)
        Dim L As String
        Dim i, r, c As Integer

        Lignes.Add("ListSyst,Tempo " & CInt(Tempo.Value) & ",Métrique " & Trim(Métrique.Text) & ",Debut " & CInt(Début.Value) & ",Fin " & CInt(Terme.Value) _
                   & ",Repeter " & Répéter.Checked & ",TopRow " & listPIANOROLL(0).PTopRow & ",Accent " & RadioButton4.Checked)

        ' Lignes 1 (marqueurs), 2 (accords) et 3 (répétitions) de Grid2, puis la variation de
        ' chaque colonne et la ligne 12 (racines).
        Lignes.Add("ListMarq" & Det_LigneGrid2(1))
        Lignes.Add("ListChiffAcc" & Det_LigneGrid2(2))
        Lignes.Add("ListRepet" & Det_LigneGrid2(3))
        L = "ListMagnetos"
        For i = 1 To Grid2.Cols - 1
            L = L & "," & IdentVariation(i)
        Next
        Lignes.Add(L)
        Lignes.Add("ListRacines" & Det_LigneGrid2(12))

        ' Les 42 blocs.
        Lignes.Add("ListMute" & Join(PisteMute.Select(Function(o) "," & o.Checked).ToArray, ""))
        Lignes.Add("ListPRG" & Join(PistePRG.Select(Function(o) "," & o.SelectedIndex).ToArray, ""))
        Lignes.Add("ListMotifs" & Join(PisteMotif.Select(Function(o) "," & o.SelectedIndex).ToArray, ""))
        Lignes.Add("ListDurees" & Join(PisteDurée.Select(Function(o) "," & o.SelectedIndex).ToArray, ""))
        Lignes.Add("ListOctaves" & Join(PisteOctave.Select(Function(o) "," & o.SelectedIndex).ToArray, ""))
        Lignes.Add("ListDyn" & Join(PisteDyn.Select(Function(o) "," & o.SelectedIndex).ToArray, ""))
        Lignes.Add("ListSouches" & Join(PisteSouche.Select(Function(o) "," & o.SelectedIndex).ToArray, ""))
        Lignes.Add("ListRetards" & Join(PisteRetard.Select(Function(o) "," & o.SelectedIndex).ToArray, ""))
        Lignes.Add("ListDelay" & Join(PisteDelay.Select(Function(o) "," & o.Checked).ToArray, ""))
        Lignes.Add("ListDébutSouche" & Join(PisteDébut.Select(Function(o) "," & o.Checked).ToArray, ""))
        Lignes.Add("ListRadio1" & Join(PisteRadio1.Select(Function(o) "," & o.Checked).ToArray, ""))
        Lignes.Add("ListRadio2" & Join(PisteRadio2.Select(Function(o) "," & o.Checked).ToArray, ""))
        Lignes.Add("ListRadio3" & Join(PisteRadio3.Select(Function(o) "," & o.Checked).ToArray, ""))

        ' Grilles Perso : "*" = note écrite, "c" = case seulement colorée (MAJ_Specific).
        For i = 0 To MotifsPerso.Count - 1
            L = "ListSpecific," & i
            For r = 1 To MotifsPerso(i).Rows - 1
                For c = 1 To MotifsPerso(i).Cols - 1
                    If Trim(MotifsPerso(i).Cell(r, c).Text) = "*" Then
                        L = L & ",*;" & r & ";" & c
                    ElseIf MotifsPerso(i).Cell(r, c).BackColor.ToArgb = Couleur_Notes.ToArgb Then
                        L = L & ",c;" & r & ";" & c
                    End If
                Next
            Next
            Lignes.Add(L)
        Next

        For i = 0 To NbMesuresGrid2
            With TableEventH(i, 1, 1)
                If .Ligne <> -1 Then
                    Lignes.Add("EventH," & i & "," & .Ligne & "," & .Position & "," & .Marqueur & "," & .Tonalité & "," & .Accord & "," & .Mode _
                               & "," & .Degré & "," & .NumAcc & "," & .NumMagnéto & "," & .Répet)
                End If
            End With
        Next

        For i = 0 To UBound(TZone)
            With TZone(i)
                Lignes.Add("Zone," & i & "," & .DébutZ & "," & .TermeZ & "," & .NoteRacine & "," & .Racine & "," & .OctaveRacine _
                           & "," & CInt(.OctavePlus1) & "," & CInt(.OctaveMoins1) & "," & .VoixAsso_OctaveMoins1 & "," & .VoixAsso_OctavePlus1 _
                           & "," & .ComboVoixAInd & "," & .ComboVoixBInd)
            End With
        Next

        ' Une ligne Notes par piano roll (0 à 4), puis les coups de la batterie.
        For i = 0 To 4
            Lignes.Add(listPIANOROLL(i).Det_LigneNotes())
        Next
        Lignes.Add(Drums.Det_LigneCoups())

        Return Lignes
    End Function

    Private Function Det_LigneGrid2(Ligne As Integer) As String
        Dim L As String = ""
        For i As Integer = 1 To Grid2.Cols - 1
            L = L & "," & Grid2.Cell(Ligne, i).Text
        Next
        Return L
    End Function

    '------------------------------------ DOSSIER TEMPORAIRE -------------------------------

    ''' <summary>Crée au besoin le dossier temporaire du programme et rend son chemin.</summary>
    Private Function Création_CTemp() As String
        Dim Chemin As String = Path.Combine(Path.GetTempPath(), "HyperArp_" & Process.GetCurrentProcess().Id)
        Directory.CreateDirectory(Chemin)
        Return Chemin
    End Function

    Private Sub Effacer_CTemp()
        Dim Chemin As String = Path.Combine(Path.GetTempPath(), "HyperArp_" & Process.GetCurrentProcess().Id)
        If Directory.Exists(Chemin) Then Directory.Delete(Chemin, True)
    End Sub

End Class
