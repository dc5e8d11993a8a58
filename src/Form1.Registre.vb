' Loads the user's saved settings from the current user's registry at start-up, and writes a
' default for each setting that is absent. CréationRegistry fills the form's shared fields for
' interface language, four file-dialog folders and the chosen MIDI output. It also fills the
' output combo box from the installed devices, so it must run before any code that reads those
' fields or the combo. The Open menu handler chains NouveauConfirm, Enregistrer and Ouvrir2 so the
' user can save before opening.
Imports System.Windows.Forms
Imports System.Drawing
Imports Microsoft.Win32
Imports Midi

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Registry"
    ''' <summary>
    ''' Each setting follows one pattern: read the value under HyperArp, and when none is returned,
    ''' write the default back and use it; otherwise use the stored value. Any exception in the MIDI
    ''' part shows a message and then ends the whole application with End.
    ''' </summary>
    Public Sub CréationRegistry()
        'Creation registry--------------------------------------------------
        Dim CheminCourant As String
        ' My Documents is the default folder for all four paths below, until another one is
        ' stored.
        CheminCourant = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments)
        Dim keyname As String = "CalquesMIDI"
        Dim keymodules As RegistryKey
        ' Creating or opening the root key and closing it at once only makes sure it exists. The
        ' values themselves are written through full paths with Registry.SetValue.
        keymodules = My.Computer.Registry.CurrentUser.CreateSubKey("Software\" + keyname)
        keymodules.Close()
        Dim Keyvaleur As String
        Dim i As Integer

        '1)Langue de l'application -----------------------------------------
        Keyvaleur = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\CalquesMIDI\HyperArp\LangueIHM", "LangueIHM", Nothing))
        ' With no stored language, French is written to the registry and used.
        If Keyvaleur = Nothing Then
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\CalquesMIDI\HyperArp\LangueIHM", "LangueIHM", "fr")
            LangueIHM = "fr"
        Else
            LangueIHM = Keyvaleur
            ' Any stored value other than fr, after trimming spaces, is read as English, so
            ' LangueIHM leaves this block holding only fr or en.
            If Trim(Keyvaleur) = "fr" Then
                LangueIHM = "fr"
            Else
                LangueIHM = "en"
            End If
        End If
        ' La langue choisie au menu Languages, gardée à la fermeture (Langue\Langue), prime.
        Keyvaleur = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\CalquesMIDI\HyperArp\Langue", "Langue", Nothing))
        ' The Langue\Langue value, when present, overrides LangueIHM with the same fr-or-en rule:
        ' a stored " fr " gives fr, and a stored de gives en.
        If Keyvaleur <> Nothing Then LangueIHM = If(Trim(Keyvaleur) = "fr", "fr", "en")
        Langue = LangueIHM
        ' Exactly one of the two language menu items ends up checked, matching Langue.
        EnglishToolStripMenuItem.Checked = (Langue = "en")
        FrançaisToolStripMenuItem.Checked = (Langue = "fr")
        '1)chemin de ouvrir -----------------------------------------
        Keyvaleur = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\CalquesMIDI\HyperArp\Chemins", "CheminFichierOuvrir", Nothing))
        ' Folder for the open dialog. The same read-or-default pattern repeats for the save, layer
        ' export and MIDI export folders.
        If Keyvaleur = Nothing Then
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\CalquesMIDI\HyperArp\Chemins", "CheminFichierOuvrir", CheminCourant)
            CheminFichierOuvrir = CheminCourant
        Else
            CheminFichierOuvrir = Keyvaleur
        End If

        '2)chemin enregistrer  -----------------------------------------
        Keyvaleur = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\CalquesMIDI\HyperArp\Chemins", "CheminEnregistrer", Nothing))
        If Keyvaleur = Nothing Then
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\CalquesMIDI\HyperArp\Chemins", "CheminEnregistrer", CheminCourant)
            CheminFichierEnreg = CheminCourant
        Else
            CheminFichierEnreg = Keyvaleur
        End If
        '3)chemin export_calques_midi
        Keyvaleur = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\CalquesMIDI\HyperArp\Chemins", "ExportCalquesMIDI", Nothing))
        If Keyvaleur = Nothing Then
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\CalquesMIDI\HyperArp\Chemins", "ExportCalquesMIDI", CheminCourant)
            CheminFichierCalques = CheminCourant
        Else
            CheminFichierCalques = Keyvaleur
        End If
        '4)chemin export_fichier_midi
        Keyvaleur = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\CalquesMIDI\HyperArp\Chemins", "ExportFichierMIDI", Nothing))
        If Keyvaleur = Nothing Then
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\CalquesMIDI\HyperArp\Chemins", "ExportFichierMIDI", CheminCourant)
            CheminFichierMIDI = CheminCourant
        Else
            CheminFichierMIDI = Keyvaleur
        End If
        'Configuration des port de sorties MIDI (Bouton Configuration): 
        Try
            '---------------------------------------------------------------------------------------
            '---------------------------------------------------------------------------------------
            Dim ListePeripheriquesDeSortie As Object
            ListePeripheriquesDeSortie = Midi.OutputDevice.InstalledDevices
            If (ListePeripheriquesDeSortie.count > 0) Then
                ' Devices are copied into SortieMidi in enumeration order, and each name is added
                ' to the combo right after, so a combo index equals the SortieMidi index of the
                ' same device.
                For i = 0 To ListePeripheriquesDeSortie.count - 1
                    SortieMidi.Add(Midi.OutputDevice.InstalledDevices(i))
                    ComboMidiOut.Items.Add(SortieMidi(i).Name())
                Next i
                Keyvaleur = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\CalquesMIDI\HyperArp\Préférences", "ChoixSortieMIDI", Nothing))
                If Keyvaleur = Nothing Then
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\CalquesMIDI\HyperArp\Préférences", "ChoixSortieMIDI", "0")
                    ComboMidiOut.SelectedIndex = 0      ' Le périphérique de sortie MIDI cell sera connecté'
                    ChoixSortieMidi = ComboMidiOut.SelectedIndex
                Else
                    ' A stored index beyond the last device falls back to device 0, and the
                    ' registry is corrected to 0. For example, 3 with two devices fails the check
                    ' because 3 > 1. Val gives 0 for non-numeric text, which also selects the
                    ' first device.
                    If Val(Keyvaleur) > (ListePeripheriquesDeSortie.count - 1) Then
                        ComboMidiOut.SelectedIndex = 0      ' Le périphérique de sortie MIDI cell sera connecté'
                        ChoixSortieMidi = ComboMidiOut.SelectedIndex
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\CalquesMIDI\HyperArp\Préférences", "ChoixSortieMIDI", "0")
                    Else
                        ComboMidiOut.SelectedIndex = CInt(Val(Keyvaleur))      ' Le périphérique de sortie MIDI cell sera connecté'
                        ChoixSortieMidi = ComboMidiOut.SelectedIndex
                    End If
                End If
            Else
                ' With no output device, the combo is disabled and Exist_MIDIout records the
                ' missing output. The user is warned, but start-up continues.
                ComboMidiOut.Enabled = False
                Exist_MIDIout = False
                If LangueIHM = "fr" Then
                    MessageHV.PTitre = "Avertissement"
                    MessageHV.PContenuMess = "Vous n'avez pas de sorties MIDI sur votre  PC : l'application ne peut pas fonctionner. - " & "CréationRegistry" & ". - Veuillez installer Microsoft GS Wavetable Synth."
                    MessageHV.PTypBouton = "OK"
                Else
                    MessageHV.PTitre = "Warning"
                    MessageHV.PContenuMess = "There is no MIDI Output in your PC : the software can't work" & "CréationRegistry" & ". - Please install Microsoft GS Wavetable Synth."
                    MessageHV.PTypBouton = "OK"
                End If
                ' Transparent forms are hidden first, then the warning is shown modally.
                Cacher_FormTransparents()
                MessageHV.ShowDialog()
            End If
        Catch ex As System.Exception
            ' On any failure while listing or selecting devices, the message carries the procedure
            ' name and the exception text in both languages. After it is closed, End stops the
            ' program immediately.
            If LangueIHM = "fr" Then
                MessageHV.PTitre = "Avertissement"
                MessageHV.PContenuMess = "Détection d'un erreur dans procédure : " & "CréationRegistry" & vbCrLf & "Message  : " & ex.Message
                MessageHV.PTypBouton = "OK"
            Else
                MessageHV.PTitre = "Warning"
                MessageHV.PContenuMess = "Détection d'un erreur dans procédure : " & "CréationRegistry" & vbCrLf & "Message  : " & ex.Message
                MessageHV.PTypBouton = "OK"
            End If
            Cacher_FormTransparents()
            MessageHV.ShowDialog()
            End
        End Try


    End Sub

#End Region

    ''' <summary>
    ''' Before opening, the handler offers to save the current work. Yes saves and then opens, No
    ''' opens without saving, and Cancel leaves everything unchanged.
    ''' </summary>
    Private Sub OuvrirToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OuvrirToolStripMenuItem.Click
        Cacher_FormTransparents()
        Select Case NouveauConfirm()
            Case MsgBoxResult.Yes
                ' Enregistrer runs before Ouvrir2, so the save finishes before the open starts.
                Enregistrer()
                Ouvrir2()
            Case MsgBoxResult.No
                Ouvrir2()
            Case MsgBoxResult.Cancel
        End Select
    End Sub
End Class
