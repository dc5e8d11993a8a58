Imports System.IO
Imports System.IO.Compression
Imports FlexCell
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.ServiceProcess
Imports Midi

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Accepts the French or English spelling and returns the one for LangueLoc. Any LangueLoc
    ''' other than "fr" yields English. A name with no case here comes back unchanged.
    ''' </summary>
    Public Function Trad_NomMode(Mode As String, LangueLoc As String) As String
        ' Traduit les noms des modes dans la langue indiquée
        Dim ModeRes As String = ""

        Select Case Mode
            Case "Ionien", "Ionian"
                If LangueLoc = "fr" Then ModeRes = "Ionien" Else ModeRes = "Ionian"
            Case "Dorien", "Dorian"
                If LangueLoc = "fr" Then ModeRes = "Dorien" Else ModeRes = "Dorian"
            Case "Prygien", "Prygian"
                If LangueLoc = "fr" Then ModeRes = "Prygien" Else ModeRes = "Prygian"
            Case "Lydien", "Lydian"
                If LangueLoc = "fr" Then ModeRes = "Lydien" Else ModeRes = "Lydian"
            Case "MixoLydien", "MixoLydian"
                If LangueLoc = "fr" Then ModeRes = "MixoLydien" Else ModeRes = "MixoLydian"
            Case "Aeolien", "Aeolian"
                If LangueLoc = "fr" Then ModeRes = "Aeolien" Else ModeRes = "Aeolian"
            Case "Locrien", "Locrian"
                If LangueLoc = "fr" Then ModeRes = "Locrien" Else ModeRes = "Locrian"
            ' MinH, MinM and MajH are spelled the same in both languages.
            Case "MinH"
                If LangueLoc = "fr" Then ModeRes = "MinH" Else ModeRes = "MinH"
            Case "Locrien B6", "Locrian B6"
                If LangueLoc = "fr" Then ModeRes = "Locrien B6" Else ModeRes = "Locrian B6"
            Case "Ionien 5#", "Ionian 5#"
                If LangueLoc = "fr" Then ModeRes = "Ionien 5#" Else ModeRes = "Ionian 5#"
            Case "Dorien 4#", "Dorian 4#"
                If LangueLoc = "fr" Then ModeRes = "Dorien 4#" Else ModeRes = "Dorian 4#"
            Case "SuperPhrygien", "SuperPhrygian"
                If LangueLoc = "fr" Then ModeRes = "SuperPhrygien" Else ModeRes = "SuperPhrygian"
            ' Only the code "VI" is matched here. Passing "Lydien 9#" or "Lydian 9#" falls to Case
            ' Else and returns the input untranslated.
            Case "VI"
                If LangueLoc = "fr" Then ModeRes = "Lydien 9#" Else ModeRes = "Lydian 9#"
            Case "Altéré", "Altered"
                If LangueLoc = "fr" Then ModeRes = "Altéré" Else ModeRes = "Altered"
            Case "MinM"
                If LangueLoc = "fr" Then ModeRes = "MinM" Else ModeRes = "MinM"
            Case "Dorien 2b", "Dorian 2b"
                If LangueLoc = "fr" Then ModeRes = "Dorien 2b" Else ModeRes = "Dorian 2b"
            Case "Lydien augmenté", "Augmented Lydian"
                If LangueLoc = "fr" Then ModeRes = "Lydien augmenté" Else ModeRes = "Augmented Lydian"
            Case "Lydien 7b", "Lydian 7b"
                If LangueLoc = "fr" Then ModeRes = "Lydien 7b" Else ModeRes = "Lydian 7b"
            Case "Mixolydien 6b", "Mixolydian 6b"
                If LangueLoc = "fr" Then ModeRes = "Mixolydien 6b" Else ModeRes = "Mixolydian 6b"
            Case "Aéolien b5", "Aéolian b5"
                If LangueLoc = "fr" Then ModeRes = "Aéolien b5" Else ModeRes = "Aéolian b5"
            Case "SuperLocrien", "SuperLocrian"
                If LangueLoc = "fr" Then ModeRes = "SuperLocrien" Else ModeRes = "SuperLocrian"
            Case "MajH"
                If LangueLoc = "fr" Then ModeRes = "MajH" Else ModeRes = "MajH"
            Case "Dorien b5", "Dorian b5"
                If LangueLoc = "fr" Then ModeRes = "Dorien b5" Else ModeRes = "Dorian b5"
            Case "Phrygien b4", "Phrygian b4"
                If LangueLoc = "fr" Then ModeRes = "Phrygien b4" Else ModeRes = "Phrygian b4"
            Case "Lydien b3", "Lydian b3"
                If LangueLoc = "fr" Then ModeRes = "Lydien b3" Else ModeRes = "Lydian b3"
            Case "Mixolydien b2", "Mixolydian b2"
                If LangueLoc = "fr" Then ModeRes = "Mixolydien b2" Else ModeRes = "Mixolydian b2"
            Case "Lydien Aug 2#", "Lydian Aug 2#"
                If LangueLoc = "fr" Then ModeRes = "Lydien Aug 2#" Else ModeRes = "Lydian Aug 2#"
            Case "Locrien bb7", "Locrian bb7"
                If LangueLoc = "fr" Then ModeRes = "Locrien bb7" Else ModeRes = "Locrian bb7"
            Case Else
                ModeRes = Mode
        End Select

        Return ModeRes
    End Function
    ''' <summary>
    ''' Returns Sélection - NLigne + 1, and never goes below 0. For example, Sélection 5 and NLigne
    ''' 3 give 3, while Sélection 2 and NLigne 5 give 0. When Sélection equals NLigne the result is
    ''' 1, not 0.
    ''' </summary>
    Public Function Det_LimiteSélection(Sélection As Integer, NLigne As Integer) As Integer
        ' Détermine la valeur à partir de laquelle affecter les accords à choisir dans les allées montante et descendante, en fonction de la ligne sélectionnée
        Dim ValTest, LimInf As Integer
        ValTest = Sélection - NLigne
        If ValTest >= 0 Then LimInf = Sélection - NLigne + 1 Else LimInf = 0    ' Bloquage de la limite liée au problèmes de modes non diat qui remontent trop haut
        Return LimInf
    End Function
    Public Sub AffTonaCours(tona As String)
    End Sub
    ''' <summary>
    ''' Both colours are looked up by the key name, so tona must be a key known to both Harmonie
    ''' tables.
    ''' </summary>
    Public Sub AffTonaChoisie(tona As String)
        ComboBox1.BackColor = Harmonie.DicoCouleur(tona)
        ComboBox1.ForeColor = Harmonie.DicoCouleurLettre(tona)
    End Sub
    ''' <summary>
    ''' MouseDown fires before SelectedIndexChanged, so the change handlers see this origin when the
    ''' user picks from the second combo.
    ''' </summary>
    Private Sub ComboBox2_MouseDown(sender As Object, e As MouseEventArgs)
        ' Change l'origine de la tona 'Min'
        OrigineTona = "Min"
    End Sub
    ''' <summary>
    ''' Both branches do the same thing, so ComboBox1 follows ComboBox2 even while loading.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs)
        If EnChargement = False Then
            ComboBox1.SelectedIndex = ComboBox2.SelectedIndex   ' Provoque OrigineTona = "Maj"
        Else
            ComboBox1.SelectedIndex = ComboBox2.SelectedIndex   ' Provoque OrigineTona = "Maj"
        End If
    End Sub
    Private Sub ComboBox23_SelectedIndexChanged(sender As Object, e As EventArgs)
        If EnChargement = False Then ChoixTypeAccord()
    End Sub
    Public Sub ChoixTypeAccord()
        ' EnChargement is tested again because this public method can be called without going
        ' through the combo handler.
        If EnChargement = False Then
            ' Indices 0 to 3 map to triads, sevenths, ninths and fourths/elevenths. Any other
            ' index, including -1 when nothing is selected, leaves the table as it is.
            Select Case ComboBox23.SelectedIndex
                Case 0
                    Menu3_notes()
                Case 1
                    Menu4_notes()
                Case 2
                    Accords_9e()
                Case 3
                    Accords_4e_11e()
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Menu route to the ninth chords. It writes the same cells as Accords_9e, so a change to one
    ''' must be copied to the other.
    ''' </summary>
    Private Sub EToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EToolStripMenuItem.Click
        ' Affichage des Accords Modaux Majeurs/Mineurs de la Degré 0 à 21
        Dim NumColD, NumLigneD, IndColD As Integer
        Dim Etiquette As String

        For C As Integer = 0 To 20
            NumLigneD = Det_LigneTableGlobale(C)
            Select Case NumLigneD
                Case 0
                    NumColD = C
                Case 1
                    NumColD = C - 7
                Case 2
                    NumColD = C - 14
            End Select
            Etiquette = TabTonsDegrés(NumColD).Text
            IndColD = Det_IndexDegré(Etiquette)

            TabTons(C).Text = Harmonie.TableGlobalAcc(2, NumLigneD, IndColD)
            Harmonie.TableCoursAcc(NumLigneD, IndColD).TyAcc = MenuNotes9.Text
            Harmonie.TableCoursAcc(NumLigneD, IndColD).Accord = Trim(TabTons(C).Text)
        Next

    End Sub
    Public Sub Accords_9e()
        ' Affichage des Accords Modaux Majeurs/Mineurs de la Degré 0 à 21 à 9 notes
        Dim NumColD, NumLigneD, IndColD As Integer
        Dim Etiquette As String

        ' Fills 21 labels, split into three rows of seven. NumColD is the position within the row:
        ' C = 9 on row 1 gives NumColD 2. TabTons needs 21 labels and TabTonsDegrés needs 7.
        For C As Integer = 0 To 20
            ' If Det_LigneTableGlobale returns anything other than 0, 1 or 2, NumColD keeps its
            ' previous value, which is 0 on the first pass.
            NumLigneD = Det_LigneTableGlobale(C)
            Select Case NumLigneD
                Case 0
                    NumColD = C
                Case 1
                    NumColD = C - 7
                Case 2
                    NumColD = C - 14
            End Select
            Etiquette = TabTonsDegrés(NumColD).Text
            IndColD = Det_IndexDegré(Etiquette)

            ' The first index 2 selects the ninth-chord layer of TableGlobalAcc.
            TabTons(C).Text = Harmonie.TableGlobalAcc(2, NumLigneD, IndColD)
            Harmonie.TableCoursAcc(NumLigneD, IndColD).TyAcc = MenuNotes9.Text
            ' The trimmed label text is stored, so TableCoursAcc holds exactly what is displayed.
            ' This depends on the label being written first.
            Harmonie.TableCoursAcc(NumLigneD, IndColD).Accord = Trim(TabTons(C).Text)
        Next
    End Sub
    ''' <summary>
    ''' Menu route to the fourth/eleventh chords. It writes the same cells as Accords_4e_11e, so the
    ''' two must stay in step.
    ''' </summary>
    Private Sub EToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EToolStripMenuItem1.Click
        ' Affichage des Accords quartes modaux de la Degré 0 à 21
        Dim NumColD, NumLigneD, IndColD As Integer
        Dim Etiquette As String
        For C As Integer = 0 To 20
            NumLigneD = Det_LigneTableGlobale(C)
            Select Case NumLigneD
                Case 0
                    NumColD = C
                Case 1
                    NumColD = C - 7
                Case 2
                    NumColD = C - 14
            End Select
            Etiquette = TabTonsDegrés(NumColD).Text
            IndColD = Det_IndexDegré(Etiquette)

            TabTons(C).Text = Harmonie.TableGlobalAcc(3, NumLigneD, IndColD)
            Harmonie.TableCoursAcc(NumLigneD, IndColD).TyAcc = MenuNotes11.Text
            Harmonie.TableCoursAcc(NumLigneD, IndColD).Accord = Trim(TabTons(C).Text)
        Next

    End Sub
    Public Sub Accords_4e_11e()
        ' Affichage des Accords quartes modaux de la Degré 0 à 21
        Dim NumColD, NumLigneD, IndColD As Integer
        Dim Etiquette As String
        For C As Integer = 0 To 20
            NumLigneD = Det_LigneTableGlobale(C)
            Select Case NumLigneD
                Case 0
                    NumColD = C
                Case 1
                    NumColD = C - 7
                Case 2
                    NumColD = C - 14
            End Select
            Etiquette = TabTonsDegrés(NumColD).Text
            IndColD = Det_IndexDegré(Etiquette)

            ' The first index 3 selects the fourth/eleventh layer of TableGlobalAcc, tagged with
            ' MenuNotes11's caption.
            TabTons(C).Text = Harmonie.TableGlobalAcc(3, NumLigneD, IndColD)
            Harmonie.TableCoursAcc(NumLigneD, IndColD).TyAcc = MenuNotes11.Text
            Harmonie.TableCoursAcc(NumLigneD, IndColD).Accord = Trim(TabTons(C).Text)
        Next

    End Sub
    Private Sub EnregistrerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnregistrerToolStripMenuItem.Click
        Dim FENR As New ENR
        Enregistrer()
    End Sub
    Public Sub Enregistrer()
        If IndicateurEnreg = False Then
            ' Sauvegarder Sous
            If Det_NomFich() = True Then
                ' The flag is set before the write. If EnregistrerSous fails, later saves still
                ' take the branch below, and that branch only checks that the file exists.
                IndicateurEnreg = True
                EnregistrerSous()
            End If
        Else
            ' If the file has vanished, nothing is written and IndicateurEnreg stays True. Every
            ' later Save repeats this message until the user picks Save As.
            If File.Exists(FichierEnreg) = False Then
                If LangueIHM = "fr" Then
                    MessageHV.PContenuMess = "Erreur : votre fichier n'existe plus. Vérifier vos connexions USB. Utilisez Enregsitrer Sous"
                Else
                    MessageHV.PContenuMess = "Error : your file no longer exists. Check your USB connections. Use save as"
                End If
                MessageHV.PTypBouton = "OK"
                MessageHV.ShowDialog()
            Else
                EnregistrerSous()
            End If
        End If
    End Sub
    Private Sub EnregistrerSousToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnregistrerSousToolStripMenuItem.Click
        If Det_NomFich() = True Then
            EnregistrerSous()
        End If
    End Sub
    ''' <summary>
    ''' Returns False when the user cancels. In that case FichierEnreg, CheminFichierEnreg and the
    ''' window title keep their earlier values. Filter, Title and InitialDirectory are set on every
    ''' call because other prompts change the same dialog.
    ''' </summary>
    Public Function Det_NomFich() As Boolean
        Dim NomFichCour As String

        Det_NomFich = True

        SaveFileDialog1.Filter = "HyperArp Files (*.zic4*)|*.zic4"
        SaveFileDialog1.OverwritePrompt = True      ' demander une confirmation avant d'écraser le fichier (valable uniquement pour enregistrer sous...)
        SaveFileDialog1.InitialDirectory = CheminFichierEnreg   ' Chemin d'initialisation du SaveFileDialog1
        If LangueIHM = "fr" Then SaveFileDialog1.Title = "Enregistrement projet" Else SaveFileDialog1.Title = "Save project"
        For C As Integer = 0 To 4
        Next
        Cacher_FormTransparents()

        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            CheminFichierEnreg = SaveFileDialog1.FileName   ' Nom de chemin enregistré pour ce fichier sauvgardé
            FichierEnreg = SaveFileDialog1.FileName         ' Nom de chemin enregistré pour ce fichier sauvgardé
            Dim DirInfo As IO.FileInfo = My.Computer.FileSystem.GetFileInfo(FichierEnreg)    ' Objet pour obtenir Chemin et NomFich de SaveFileDialog1.FileName
            NomFichCour = My.Computer.FileSystem.GetName(FichierEnreg)  ' Obtention du nom court du fichier
            ' The dialog is shared with the export prompts. Those prompts clear FileName, so after
            ' any export the next Save As no longer shows the project name.
            SaveFileDialog1.FileName = NomFichCour  ' Positionner le nom court dans le calao de saisie de nom de fichier lors de l'enregistrement sous
            Me.Text = NomFichCour
            CheminFichierEnreg = DirInfo.DirectoryName  ' Obtention du nom du chemin de SaveFileDialog1.FileName
        Else
            Det_NomFich = False
        End If
    End Function
    Public Function Det_NomCalquesMIDI() As Boolean
        Det_NomCalquesMIDI = True

        If LangueIHM = "fr" Then SaveFileDialog1.Title = "Export Calques MIDI" Else SaveFileDialog1.Title = "MIDI Layers Export"
        SaveFileDialog1.Filter = "MIDI Files (*.mid*)|*.mid"
        SaveFileDialog1.OverwritePrompt = True      ' demander une confirmation avant d'écraser le fichier (valable uniquement pour enregistrer sous...)
        SaveFileDialog1.InitialDirectory = CheminFichierCalques   ' Chemin d'initialisation du SaveFileDialog1
        SaveFileDialog1.FileName = ""
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' MIDI layers keep their own folder, separate from the markers and document exports.
            ' On cancel the previous folder is kept.
            FichierCalques = SaveFileDialog1.FileName         ' Nom de chemin enregistré pour ce fichier sauvgardé
            Dim DirInfo As IO.FileInfo = My.Computer.FileSystem.GetFileInfo(FichierCalques)    ' Objet pour obtenir Chemin et NomFich de SaveFileDialog1.FileName
            CheminFichierCalques = DirInfo.DirectoryName  ' Obtention du nom du chemin de SaveFileDialog1.FileName
        Else
            Det_NomCalquesMIDI = False
        End If
    End Function
    Public Function Det_NomMarqueursMIDI() As Boolean
        Det_NomMarqueursMIDI = True

        If LangueIHM = "fr" Then SaveFileDialog1.Title = "Export Marqueurs MIDI" Else SaveFileDialog1.Title = "MIDI Markers Export"
        SaveFileDialog1.Filter = "MIDI Files (*.mid*)|*.mid"
        SaveFileDialog1.OverwritePrompt = True      ' demander une confirmation avant d'écraser le fichier (valable uniquement pour enregistrer sous...)
        SaveFileDialog1.InitialDirectory = CheminMarqueursMIDI   ' Chemin d'initialisation du SaveFileDialog1
        SaveFileDialog1.FileName = ""

        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Marker exports store the chosen path in FichierMIDI, not in a field named after
            ' markers.
            FichierMIDI = SaveFileDialog1.FileName         ' Nom de chemin enregistré pour ce fichier sauvgardé
            Dim DirInfo As IO.FileInfo = My.Computer.FileSystem.GetFileInfo(FichierMIDI)    ' Objet pour obtenir Chemin et NomFich de SaveFileDialog1.FileName
            CheminMarqueursMIDI = DirInfo.DirectoryName
        Else
            Det_NomMarqueursMIDI = False
        End If
    End Function
    Public Function Det_NomFichExportExcel() As Boolean
        Det_NomFichExportExcel = True

        If LangueIHM = "fr" Then SaveFileDialog1.Title = "Export Compogrid format Excel" Else SaveFileDialog1.Title = "Export Compogrid Excel Format"
        SaveFileDialog1.Filter = "Excel Files (*.xls*)|*.xls"
        SaveFileDialog1.OverwritePrompt = True      ' demander une confirmation avant d'écraser le fichier (valable uniquement pour enregistrer sous...)
        SaveFileDialog1.InitialDirectory = CheminFichierExportDoc   ' Chemin d'initialisation du SaveFileDialog1
        SaveFileDialog1.FileName = ""

        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Excel, HTML and PDF exports share FichierExportDoc and CheminFichierExportDoc. The
            ' last export of any of the three replaces the file name and starting folder for the
            ' other two.
            FichierExportDoc = SaveFileDialog1.FileName         ' Nom de chemin enregistré pour ce fichier sauvgardé
            Dim DirInfo As IO.FileInfo = My.Computer.FileSystem.GetFileInfo(FichierExportDoc)    ' Objet pour obtenir Chemin et NomFich de SaveFileDialog1.FileName
            CheminFichierExportDoc = DirInfo.DirectoryName  ' Obtention du nom du chemin de SaveFileDialog1.FileName
        Else
            Det_NomFichExportExcel = False
        End If
    End Function
    Public Function Det_NomFichExportHTM() As Boolean
        Det_NomFichExportHTM = True

        If LangueIHM = "fr" Then SaveFileDialog1.Title = "Export Compogrid format HTML" Else SaveFileDialog1.Title = "Export Compogrid HTML Format"
        SaveFileDialog1.Filter = "HTML Files (*.html)|*.html"
        SaveFileDialog1.OverwritePrompt = True      ' demander une confirmation avant d'écraser le fichier (valable uniquement pour enregistrer sous...)
        SaveFileDialog1.InitialDirectory = CheminFichierExportDoc   ' Chemin d'initialisation du SaveFileDialog1
        SaveFileDialog1.FileName = ""

        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            FichierExportDoc = SaveFileDialog1.FileName         ' Nom de chemin enregistré pour ce fichier sauvgardé
            Dim DirInfo As IO.FileInfo = My.Computer.FileSystem.GetFileInfo(FichierExportDoc)    ' Objet pour obtenir Chemin et NomFich de SaveFileDialog1.FileName
            CheminFichierExportDoc = DirInfo.DirectoryName  ' Obtention du nom du chemin de SaveFileDialog1.FileName
        Else
            Det_NomFichExportHTM = False
        End If
    End Function
    Public Function Det_NomFichExportPDF() As Boolean
        Det_NomFichExportPDF = True

        If LangueIHM = "fr" Then SaveFileDialog1.Title = "Export Compogrid format PDF" Else SaveFileDialog1.Title = "Export Compogrid PDF Format"
        SaveFileDialog1.Filter = "PDF Files (*.pdf*)|*.pdf"
        SaveFileDialog1.OverwritePrompt = True      ' demander une confirmation avant d'écraser le fichier (valable uniquement pour enregistrer sous...)
        SaveFileDialog1.InitialDirectory = CheminFichierExportDoc   ' Chemin d'initialisation du SaveFileDialog1
        SaveFileDialog1.FileName = ""

        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            FichierExportDoc = SaveFileDialog1.FileName         ' Nom de chemin enregistré pour ce fichier sauvgardé
            Dim DirInfo As IO.FileInfo = My.Computer.FileSystem.GetFileInfo(FichierExportDoc)    ' Objet pour obtenir Chemin et NomFich de SaveFileDialog1.FileName
            CheminFichierExportDoc = DirInfo.DirectoryName  ' Obtention du nom du chemin de SaveFileDialog1.FileName
        Else
            Det_NomFichExportPDF = False
        End If
    End Function

End Class
