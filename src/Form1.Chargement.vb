' Runs the main window's start-up and shutdown and the play and stop commands, along with small
' helpers for time-signature column counts and French/English cadence names. Load builds the
' lookup tables, grids and editors in a fixed order while EnChargement is True, forces a C major
' base chord, shows the form, then shows the splash screen modally before testing the MIDI
' interface. Closing saves the remembered paths and language under HKEY_CURRENT_USER and releases
' MIDI. Playing computes the voicing, then the arpeggio, closes MIDI inputs and plays, growing a
' label-based progress bar between steps. Several methods share the selected output port
' SortieMidi(ChoixSortieMidi).
Imports System
Imports System.Drawing.Drawing2D
Imports System.Math
Imports System.Drawing
Imports System.Runtime.InteropServices.Marshal
Imports FlexCell
Imports System.Windows.Forms.DataVisualization.Charting
Imports Microsoft.Win32
Imports System.IO.File
Imports Midi

Imports FlexCell.Grid


Partial Public Class Form1
    Inherits System.Windows.Forms.Form




    ''' <summary>
    ''' Saves four folder paths and the language, each trimmed, under the current user's registry
    ''' keys, then releases MIDI. Any exception shows a modal warning and then ends the application.
    ''' </summary>
    Private Sub Form1_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Try
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\CalquesMIDI\HyperArp\Chemins", "CheminFichierOuvrir", Trim(CheminFichierOuvrir))
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\CalquesMIDI\HyperArp\Chemins", "CheminEnregistrer", Trim(CheminFichierEnreg))
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\CalquesMIDI\HyperArp\Chemins", "ExportCalquesMIDI", Trim(CheminFichierCalques))
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\CalquesMIDI\HyperArp\Chemins", "ExportFichierMIDI", Trim(CheminFichierMIDI))
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\CalquesMIDI\HyperArp\Langue", "Langue", Trim(Langue))

            Fermer_MIDI()

            ' SortieMidi is indexed only when the output combo lists at least one port, and the
            ' port is closed only if it is open.
            If ComboMidiOut.Items.Count > 0 Then
                If SortieMidi(ChoixSortieMidi).IsOpen = True Then SortieMidi(ChoixSortieMidi).Close()
            End If
            Effacer_CTemp()

        Catch ex As Exception

            ' Only the title depends on the interface language; the message text is the same in
            ' both branches.
            If LangueIHM = "fr" Then
                MessageHV.PTitre = "Avertissement"
                MessageHV.PContenuMess = "Détection erreur dans procédure : " & "Form1_FormClosed" & vbCrLf & "Message  : " & ex.Message
                MessageHV.PTypBouton = "OK"
            Else
                MessageHV.PTitre = "Warning"
                MessageHV.PContenuMess = "Détection erreur dans procédure : " & "Form1_FormClosed" & vbCrLf & "Message  : " & ex.Message
                MessageHV.PTypBouton = "OK"
            End If
            Module1.Cacher_FormTransparents()
            ' When the dialog is dismissed, the End statement stops the whole application at once.
            MessageHV.ShowDialog()

            End
        End Try
    End Sub

    ''' <summary>
    ''' The form stays hidden while it is built. EnChargement is True until the base structures
    ''' exist, so code that tests it, such as Envoyer_PRG, does nothing during that time. Any
    ''' exception shows a warning and ends the application.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Cursor.Current = Cursors.AppStarting

        Me.Controls.setAllControlsTabstop(False)

        Dim indexy As Integer
        Dim indexx As Integer
        Dim index As Integer

        Try
            Me.Visible = False


            EnChargement = True

            ' TableCoursAcc is 3 by 7, so 21 entries. Each gets a Renversement array with indices
            ' 0 to 5, keeping any existing values, and is unmarked.
            For indexy = 0 To 2
                For indexx = 0 To 6
                    ReDim Preserve TableCoursAcc(indexy, indexx).Renversement(5)
                    TableCoursAcc(indexy, indexx).Marqué = False

                Next
            Next

            ' Each of the 21 entries gets six extension note slots, set to an empty string, and
            ' six matching check flags, set to False.
            For indexy = 0 To 2
                For indexx = 0 To 6
                    ReDim Preserve TableCoursAcc(indexy, indexx).EtendreNotes(5)
                    ReDim Preserve TableCoursAcc(indexy, indexx).EtendreChecked(5)

                    For index = 0 To 5
                        TableCoursAcc(indexy, indexx).EtendreNotes(index) = ""
                        TableCoursAcc(indexy, indexx).EtendreChecked(index) = False
                    Next

                Next
            Next

            ' With OwnerDrawFixed, the tab headers of these three controls are painted by DrawItem
            ' event code, with all tabs the same size.
            TabControl2.DrawMode = TabDrawMode.OwnerDrawFixed

            TabControl4.DrawMode = TabDrawMode.OwnerDrawFixed
            TabControl5.DrawMode = TabDrawMode.OwnerDrawFixed

            ' The voice for one octave below maps to Voix1 and one octave above to Voix2. This
            ' applies to the out-of-zone default and to each of the 13 zones, 0 to 12.
            THorsZone.VoixAsso_OctaveMoins1 = "Voix1"
            THorsZone.VoixAsso_OctavePlus1 = "Voix2"
            For indexx = 0 To 12
                Harmonie.TZone(indexx).VoixAsso_OctaveMoins1 = "Voix1"
                Harmonie.TZone(indexx).VoixAsso_OctavePlus1 = "Voix2"

            Next
            Maj_ListNotesd()
            Maj_ListNotesb()
            Maj_ListN()
            Maj_ListNLatine()

            MajTabCoulZone()
            MajTabCoulVariations()

            Maj_DicoCouleur()

            Init_Fichier()

            ' The MIDI clock starts from the tempo control's current value, converted to Single.
            Horloge1 = New Midi.Clock(CSng(Tempo.Value))
            CréationRegistry()


            Maj_TMouvements()

            BLOCS_création()
            ' TabControl2 is hidden while blocks, keys, substitutions, modulations, motifs and
            ' chord tables are built. It is shown and refreshed afterwards.
            TabControl2.Visible = False
            TONS_Création()


            SUBSTITUTION_CREATION()
            MODULATION_CREATION()

            MOTIFSPERSO_Création()

            CréationTabAccords()
            TabControl2.Visible = True
            TabControl2.Refresh()

            Maj_TAccents("4/4")
            Maj_ListMajMin()

            Construction("4/4", 2)

            PIANOROLL_Création2()
            CHORDROLL_Création()
            DRUMS_Création()
            MIXAGE_Création()
            AUTOMATION_Création()

            Maj_LGam()

            ComboBox1.BackColor = Couleur_Accord_Majeur
            ComboBox2.BackColor = Couleur_Accord_Mineur
            ComboBox3.BackColor = Couleur_Accord_Majeur
            ComboBox4.BackColor = Couleur_Accord_Mineur
            SélectionLignes = 0

            Entrée_Tonalité = "C Maj"

            ' The loading flag is cleared here, so the cadence build, ForçageAccordBase and the
            ' rest of Load run as ordinary updates.
            EnChargement = False

            index = 0

            MesureCourante = 1

            TabControl2.Visible = False

            CAD_Création()
            CAD_Construction()
            TabControl2.Visible = True
            TabControl2.Refresh()


            Maj_DicoNotes()
            Maj_TabNotesD_B()
            Harmonie.Maj_ListNotesMajd()
            Maj_ListN()

            ' Offers listening channels "1" to "16". Index 0, selected next, is channel "1".
            For indexx = 1 To 16
                Me.CanalEcoute.Items.Add(Convert.ToString(indexx))
            Next

            CanalEcoute.SelectedIndex = 0

            ' Loops : la plage est jouée 1 à 99 fois.
            For indexx = 1 To 99
                Me.NbBoucles.Items.Add(Convert.ToString(indexx))
            Next
            NbBoucles.SelectedIndex = 0

            ' Copie de Variations : Variation 1 à 7 (le même nom en français et en anglais, comme
            ' dans les messages de ButCopy_Click). Les deux listes partent sur la même variation,
            ' que ButCopy_Click refuse de copier sur elle-même.
            For indexx = 1 To 7
                ComboCopy1.Items.Add("Variation " & Convert.ToString(indexx))
                ComboCopy2.Items.Add("Variation " & Convert.ToString(indexx))
            Next
            ComboCopy1.SelectedIndex = 0
            ComboCopy2.SelectedIndex = 0

            Init_Dicpiano()

            AffTona()

            Me.KeyPreview = True

            PlayMidi.Focus()

            ' A fixed 1385-pixel width with a FixedSingle border keeps the user from resizing the
            ' window.
            PanelBarreOutil.Size = New Drawing.Size(1385, 55)
            TabControl4.Size = New Drawing.Size(1385, 580)
            Me.Size = New Drawing.Size(1385, 590)

            Me.FormBorderStyle = FormBorderStyle.FixedSingle
            Me.BringToFront()

            Maj_DelockCell()

            ' Writes C into chord column 1 and pushes the resulting lists to the loaded editors
            ' before the layout and tabs are finalised.
            ForçageAccordBase()
            SplitContainer7.SplitterDistance = 578

            SplitContainer2.SplitterDistance = 550
            SplitContainer2.Panel2.Visible = True

            Panel2.Visible = False

            TabControl2.SelectedTab = TabControl2.TabPages(0)
            TabControl4.SelectedTab = TabControl4.TabPages(0)
            TabControl5.SelectedTab = TabControl5.TabPages(0)

            Me.RafraichissementOnglets()
            Traduire_IHM()

            OngletCours_Edition = 0
            OngletCours_HyperARP = 0
            TextBox2.Text = Calcul_Durée()

            ' The form becomes visible only after everything is built. ShowDialog on the splash
            ' blocks Load until the splash closes, so the MIDI interface test comes after it.
            Me.Visible = True

            Clipboard.Clear()

            Splash.ShowDialog()

            TestInterfaceMIDI2()

            Clipboard.Clear()

            Cursor.Current = Cursors.Default


        Catch ex As Exception
            ' Same handling as in closing: a localized title, a modal warning, then End.
            If LangueIHM = "fr" Then
                MessageHV.PTitre = "Avertissement"
                MessageHV.PContenuMess = "Détection d'une erreur dans procédure : " & "Form1_Load." & vbCrLf & "Message  : " & ex.Message
                MessageHV.PTypBouton = "OK"
            Else
                MessageHV.PTitre = "Warning"
                MessageHV.PContenuMess = "Détection d'une erreur dans procédure : " & "Form1_Load." & vbCrLf & "Message  : " & ex.Message
                MessageHV.PTypBouton = "OK"
            End If
            Module1.Cacher_FormTransparents()
            MessageHV.ShowDialog()

            End
        End Try

    End Sub

    ''' <summary>
    ''' Sets each of the 13 letter keys S, E, D, R, F, G, Y, H, U, J, I, K and L to False in
    ''' DicPiano.
    ''' </summary>
    Public Sub Init_Dicpiano()

        DicPiano("S") = False
        DicPiano("E") = False
        DicPiano("D") = False
        DicPiano("R") = False
        DicPiano("F") = False
        DicPiano("G") = False
        DicPiano("Y") = False
        DicPiano("H") = False
        DicPiano("U") = False
        DicPiano("J") = False
        DicPiano("I") = False
        DicPiano("K") = False
        DicPiano("L") = False

    End Sub

    ''' <summary>
    ''' Unlocks every column of Grid2, from 0 to Cols - 1, so all its cells can be edited.
    ''' </summary>
    Public Sub Maj_DelockCell()

        Dim col As Integer

        For col = 0 To Grid2.Cols - 1

            Grid2.Column(col).Locked = False

        Next

    End Sub

    ''' <summary>
    ''' Resets key, mode and scale to "C Maj", selects the first chord tab and writes the chord C at
    ''' grid position 1. It then builds the chord, scale, marker and key lists once and sends them
    ''' to each loaded piano roll. Automation and drums get their own fresh chord and marker lists.
    ''' Auto voicing is recomputed last, from the updated grid.
    ''' </summary>
    Public Sub ForçageAccordBase()
        LabelCours = 0

        Entrée_Tonalité = "C Maj"
        Entrée_Mode = "C Maj"
        Entrée_Gamme = "C Maj"

        TabControl2.SelectedIndex = 0

        ' Flag_EcrDragDrop is set before writing, the same way a drag-and-drop write would set it.
        Flag_EcrDragDrop = True
        EcritureAccordDsGrid2("C", 1)

        Dim LAcc As String = Trim(Det_ListAcc())
        Dim LGam As String = Trim(Det_ListGam())
        Dim LMarq As String = Trim(Det_ListMarq())
        Dim LTon As String = Trim(Det_ListTon())

        ' Only the five piano-roll slots, 0 to 4, whose PIANOROLLChargé flag is True are updated.
        ' Each receives the lists, redraws, then refreshes its MIDI layers.
        For index = 0 To 4

            If PIANOROLLChargé(index) Then

                listPIANOROLL(index).PListAcc = LAcc
                listPIANOROLL(index).PListGam = LGam
                listPIANOROLL(index).PListMarq = LMarq
                listPIANOROLL(index).PListTon = LTon

                listPIANOROLL(index).F1_Refresh()
                listPIANOROLL(index).Maj_CalquesMIDI()

            End If

        Next

        ' Here Det_ListAcc and Det_ListMarq are called again and passed untrimmed, unlike the
        ' piano-roll values.
        Automation1.PListAcc = Det_ListAcc()
        Automation1.PListMarq = Det_ListMarq()
        Automation1.F4_Refresh()

        Drums.PListAcc = Det_ListAcc()
        Drums.PListMarq = Det_ListMarq()
        Drums.F2_Refresh()

        Calcul_AutoVoicingZ()

    End Sub

    ''' <summary>
    ''' Returns the column number that follows NumColMesure inside a measure, wrapping back to 1 at
    ''' the last column. In x/4 a measure has Numérateur × 2 columns, so in 4/4 column 7 gives 8 and
    ''' column 8 gives 1. In x/8 it has Numérateur columns, so in 6/8 column 6 gives 1. Any other
    ''' denominator returns 0.
    ''' </summary>
    Public Function ComptageColonneMesure(Numérateur As Integer, Dénominateur As Integer, NumColMesure As Integer) As Integer

        Dim retour As Integer

        retour = 0

        Select Case Dénominateur

            Case 4

                If NumColMesure = Numérateur * 2 Then
                    retour = 1

                Else
                    retour = NumColMesure + 1
                End If

            Case 8

                If NumColMesure = Numérateur Then
                    retour = 1

                Else
                    retour = NumColMesure + 1

                End If

        End Select

        Return retour

    End Function

    ''' <summary>
    ''' Multiplies the beat count by the columns per beat from ColonnesUnités, then by 71. For
    ''' example, 4/4 with Quantif 4 gives 4 × 4 = 16, and 16 × 71 = 1136. An unsupported combination
    ''' makes ColonnesUnités return -1, so 4/4 would give -284.
    ''' </summary>
    Function ColonnesPourSignature(ByVal Numérateur As Integer, ByVal Dénominateur As Integer, Quantif As Integer) As Integer

        Dim ColUnités As Integer
        Dim ColMesure As Integer

        ColUnités = ColonnesUnités(Dénominateur, Quantif)
        ColMesure = Numérateur * ColUnités

        ColonnesPourSignature = ColMesure * 71

    End Function

    ''' <summary>
    ''' Columns per beat: x/4 gives 2 for Quantif 2 and 4 for Quantif 4, while x/8 gives 1 and 2.
    ''' Any other denominator or Quantif leaves the default of -1.
    ''' </summary>
    Public Function ColonnesUnités(ByVal Dénominateur As Integer, Quantif As Integer) As Integer

        ColonnesUnités = -1

        Select Case Dénominateur

            'Binaire-----------------------------------

            Case 4

                Select Case Quantif

                    Case 2

                        ColonnesUnités = 2

                    Case 4

                        ColonnesUnités = 4

                End Select


                'Ternaire----------------------------------

            Case 8

                Select Case Quantif


                    Case 2

                        ColonnesUnités = 1

                    Case 4

                        ColonnesUnités = 2


                End Select

        End Select

    End Function

    ''' <summary>
    ''' Translates a trimmed French cadence label into English. Names that are the same in both
    ''' languages map to themselves, and any unknown label returns "Anatole".
    ''' </summary>
    Public Function Trad_NomCadence_FrEn(ByVal Etiquette As String) As String

        Dim CadInter As String
        Dim CadVerif As String


        CadInter = "Anatole"

        CadVerif = Trim(Etiquette)

        Select Case CadVerif

            Case "Anatole"
                CadInter = "Anatole"

            Case "Complète"
                CadInter = "Complete"

            Case "2-5-1"
                CadInter = "2-5-1"

            Case "Demi"
                CadInter = "Half"

            Case "Parfaite"
                CadInter = "Perfect"

            Case "Plagale"
                CadInter = "Plagal"

            Case "Plagale2"
                CadInter = "Plagal2"

            Case "Rompue"
                CadInter = "Broken"

            Case "Rompue2"
                CadInter = "Broken2"

            Case "Rompue3"
                CadInter = "Broken3"

            Case "Modale"
                CadInter = "Modal"

            Case "Modale2"
                CadInter = "Modal2"

            Case "Modale3"
                CadInter = "Modal3"

            Case "Napolitaine"
                CadInter = "Napolitan"

            Case "Anatole Min"
                CadInter = "Anatole Min"

            Case "Pseudo 2-5-1"
                CadInter = "Pseudo 2-5-1"

            Case "Plagale Min"
                CadInter = "Minor Plagal"

            Case "Hispanique"
                CadInter = "Hispanic"


        End Select


        Return Trim(CadInter)
    End Function

    ''' <summary>
    ''' Reverse of Trad_NomCadence_FrEn, with the same "Anatole" default for unknown labels. Each
    ''' pair round-trips, for example "Plagale Min" and "Minor Plagal".
    ''' </summary>
    Public Function Trad_NomCadence_EnFr(ByVal Etiquette As String) As String

        Dim CadInter As String
        Dim CadVerif As String


        CadInter = "Anatole"

        CadVerif = Trim(Etiquette)

        Select Case CadVerif

            Case "Anatole"
                CadInter = "Anatole"

            Case "Complete"
                CadInter = "Complète"

            Case "2-5-1"
                CadInter = "2-5-1"

            Case "Half"
                CadInter = "Demi"

            Case "Perfect"
                CadInter = "Parfaite"

            Case "Plagal"
                CadInter = "Plagale"

            Case "Plagal2"
                CadInter = "Plagale2"

            Case "Broken"
                CadInter = "Rompue"

            Case "Broken2"
                CadInter = "Rompue2"

            Case "Broken3"
                CadInter = "Rompue3"

            Case "Modal"
                CadInter = "Modale"

            Case "Modal2"
                CadInter = "Modale2"

            Case "Modal3"
                CadInter = "Modale3"

            Case "Napolitan"
                CadInter = "Napolitaine"

            Case "Anatole Min"
                CadInter = "Anatole Min"

            Case "Pseudo 2-5-1"
                CadInter = "Pseudo 2-5-1"

            Case "Minor Plagal"
                CadInter = "Plagale Min"

            Case "Hispanic"
                CadInter = "Hispanique"

        End Select


        Return CadInter
    End Function

    ''' <summary>
    ''' Sends the program chosen for each block to the output port. It does nothing while
    ''' EnChargement is True.
    ''' </summary>
    Public Sub Envoyer_PRG()

        Dim PRG As Integer



        If EnChargement = True Then Return

        ' Walks the 42 blocks, 0 to 41. Each block sends its program (its PRG index less one, as
        ' Récup_PRG reads it, so "---" gives -1 and sends nothing) on the channel of its track,
        ' whose Canal byte is cast directly to Midi.Channel.
        For index = 0 To 41

            Dim CanalPiste As Byte = MainArp.LesPistes(Det_IndexPisteMidi(index)).Canal
            PRG = PistePRG(index).SelectedIndex - 1

            If PRG = -1 Then

            Else

                ' The port is opened only when there is a program to send. If every block is
                ' "---", the port is left as it is.
                If SortieMidi(ChoixSortieMidi).IsOpen = False Then SortieMidi(ChoixSortieMidi).Open()

                SortieMidi(ChoixSortieMidi).SendProgramChange(CType(CanalPiste, Midi.Channel), CType(PRG, Midi.Instrument))

            End If
        Next

    End Sub

    Private Sub CheckBox9_CheckedChanged(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Closes the selected output port if the output combo has entries and the port is open. This
    ''' is the same guard used on closing.
    ''' </summary>
    Public Sub FermerMidi()
        If ComboMidiOut.Items.Count > 0 Then
            If SortieMidi(ChoixSortieMidi).IsOpen = True Then SortieMidi(ChoixSortieMidi).Close()
        End If
    End Sub


    Private Sub StopMidi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopMidi.Click
        StopPlay()
    End Sub

    Private Sub PlayMidi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlayMidi.Click
        PlayHyperArp()
    End Sub

    ''' <summary>
    ''' Play stops before doing anything if Terme is red or the chord list is blank. Otherwise it
    ''' recomputes auto voicing, then calls MainArp.CalculArp(False), closes the MIDI inputs and
    ''' plays. The progress bar grows by 5 pixels after each step, from 5 to 25 pixels wide.
    ''' </summary>
    Public Sub PlayHyperArp()
        Dim LecAcc As String

        If Terme.BackColor = System.Drawing.Color.Red Then Return

        LecAcc = Récup_Acc
        If Trim(LecAcc) = "" Then Return

        Me.Cursor = Cursors.WaitCursor

        JeuxActif = True

        JaugeInit()
        JaugeProgres(5)
        Calcul_AutoVoicingZ()
        JaugeProgres(5)

        MainArp.CalculArp(False)
        JaugeProgres(5)

        FermerEntréeMIDI()

        PlayArp()
        JaugeProgres(5)

        Me.Cursor = Cursors.Default
        JaugeFin()

    End Sub

    Public Sub JaugeFin()

        Label23.Visible = False
        Label30.Visible = False

    End Sub

    ''' <summary>
    ''' Label30 is the moving bar laid over Label23. It starts 5 pixels wide, with Label23's height
    ''' and position.
    ''' </summary>
    Public Sub JaugeInit()

        TailleJauge = Label23.Size
        TailleJauge.Width = 5
        Label23.Visible = True
        Label30.Visible = True
        Label30.Size = TailleJauge
        Label30.Location = Label23.Location

    End Sub

    ''' <summary>
    ''' Widens the bar by pas pixels. Refresh forces an immediate repaint, since the calling code
    ''' keeps the interface thread busy between steps.
    ''' </summary>
    Public Sub JaugeProgres(pas As Integer)

        TailleJauge.Width = TailleJauge.Width + pas
        Label30.Size = TailleJauge
        Label30.BringToFront()

        Label23.Refresh()
        Label30.Refresh()

    End Sub

    ''' <summary>
    ''' Resets channels 0 to 10, which is 11 channels, on the selected output. Modulation (CC 1) and
    ''' sustain (CC 64) are set to 0, expression (CC 11) to 100 and pan (CC 10) to centre 64. Pitch
    ''' bend is set to its centre value of 8192.
    ''' </summary>
    Public Sub Init_CTRLMIDI2()

        If SortieMidi(ChoixSortieMidi).IsOpen = False Then SortieMidi(ChoixSortieMidi).Open()

        For indexx = 0 To 10
            SortieMidi(ChoixSortieMidi).SendControlChange(CType(indexx, Midi.Channel), CType(1, Midi.Control), 0)
            SortieMidi(ChoixSortieMidi).SendControlChange(CType(indexx, Midi.Channel), CType(64, Midi.Control), 0)
            SortieMidi(ChoixSortieMidi).SendControlChange(CType(indexx, Midi.Channel), CType(11, Midi.Control), 100)
            SortieMidi(ChoixSortieMidi).SendControlChange(CType(indexx, Midi.Channel), CType(10, Midi.Control), 64)
            SortieMidi(ChoixSortieMidi).SendPitchBend(CType(indexx, Midi.Channel), 8192)
        Next

    End Sub

    ''' <summary>
    ''' Closes every open MIDI input, but only when ExistenceEntréeMidi reports that inputs exist.
    ''' </summary>
    Public Sub FermerEntréeMIDI()

        Dim index As Integer

        If ExistenceEntréeMidi Then
            For index = 0 To EntréeMidi.Count - 1
                If EntréeMidi.Item(index).IsOpen Then
                    EntréeMidi.Item(index).Close()
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' FIN is called only when at least one output port is listed. Clearing JeuxActif and calling
    ''' MIDIReset happen in every case.
    ''' </summary>
    Public Sub StopPlay()

        If ComboMidiOut.Items.Count > 0 Then

            FIN()

        End If

        JeuxActif = False
        MIDIReset()

    End Sub


    Private Sub StopToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StopToolStripMenuItem.Click
        StopPlay()
    End Sub


End Class
