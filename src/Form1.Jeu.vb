Partial Public Class Form1

    ' Jeu, arrêt, écoute des accords et périphériques MIDI.

    Private JeuxActif As Boolean
    Private Exist_MIDIout As Boolean
    Private messa As String = ""

    ' Le jeu en cours : copie des événements de MainArp.CalculArp(False), passages de la plage qui
    ' restent à jouer (Loops si Répéter est coché, sinon un ; F5 n'y touche pas), temps de
    ' Horloge1 (en noires) où le passage en cours a commencé, et notes qui sonnent
    ' (canal * 128 + note). Les rappels de Horloge1 tournent sur son propre thread :
    ' VerrouJeu protège la sortie et NotesEnCours.
    Private ListeJeu As New List(Of MainArp.EvtArp)
    Private PassagesJeu As Integer
    Private DébutPassage As Double
    Private NotesEnCours As New List(Of Integer)
    Private ReadOnly VerrouJeu As New Object

    ''' <summary>
    ''' Joue sur SortieMidi(ChoixSortieMidi), au tempo de Tempo, ce que MainArp.CalculArp(False) a
    ''' préparé : programme, pan et volume d'abord, puis les notes. Les accords et les mesures
    ''' s'affichent par Tempo_Aff_EventH_Tick ; la plage est jouée autant de fois que Loops
    ''' (NbBoucles) l'indique si Répéter est coché, sinon une fois, puis le jeu s'arrête (CallB_Aff_FIN).
    ''' </summary>
    Private Sub PlayArp()
        Horloge1.Stop()
        ToutesNotesOff()
        Horloge1.Reset()
        Horloge1.BeatsPerMinute = CSng(Tempo.Value)

        ListeJeu = New List(Of MainArp.EvtArp)(MainArp.Evénements)
        PassagesJeu = If(MainArp.Boucler, CInt(Val(NbBoucles.Text)), 1)
        AffNumMes = 0
        PointAffAccord = 0
        CallB_Aff_Acc = False
        CallB_Aff_NumMes = False
        CallB_Aff_FIN = False

        If SortieMidi(ChoixSortieMidi).IsOpen = False Then SortieMidi(ChoixSortieMidi).Open()
        Programmer(0, 0)

        ' FIN les rend à la fin du jeu.
        PlayMidi.Enabled = False
        Transport.Button1.Enabled = False

        Tempo_Aff_EventH.Start()
        Horloge1.Start()
    End Sub

    ''' <summary>
    ''' Met au programme de Horloge1 un passage de la plage commençant au temps Début. Les
    ''' événements d'avant Depuis (reprise de ReCalcul) sont sautés, sauf programme, pan et volume
    ''' qui partent à la reprise.
    ''' </summary>
    Private Sub Programmer(ByVal Début As Double, ByVal Depuis As Double)
        Dim NumAccord As Integer = 0
        Dim NumMesure As Integer = 0

        DébutPassage = Début
        For Each E As MainArp.EvtArp In ListeJeu
            Dim Evt As MainArp.EvtArp = E
            Dim Temps As Double = Début + Math.Max(E.Temps, Depuis)
            Select Case E.Genre
                Case "Accord"
                    ' Indice dans Arrangement1.NumAccords.NumAcc, lu par Tempo_Aff_EventH_Tick.
                    Dim k As Integer = NumAccord
                    NumAccord += 1
                    If E.Temps >= Depuis Then
                        Horloge1.Schedule(CSng(Temps), Sub()
                                                           Arrangement1.NumAccords.PointeurLect = k
                                                           CallB_Aff_Acc = True
                                                       End Sub)
                    End If
                Case "Mesure"
                    ' Indice dans ListNumMes.
                    Dim k As Integer = NumMesure
                    NumMesure += 1
                    If E.Temps >= Depuis Then
                        Horloge1.Schedule(CSng(Temps), Sub()
                                                           AffNumMes = k
                                                           CallB_Aff_NumMes = True
                                                       End Sub)
                    End If
                Case "Fin"
                    Horloge1.Schedule(CSng(Temps), Sub() FinPassage(Temps))
                Case "PRG", "CTRL"
                    Horloge1.Schedule(CSng(Temps), Sub() Envoyer(Evt))
                Case Else
                    If E.Temps >= Depuis Then Horloge1.Schedule(CSng(Temps), Sub() Envoyer(Evt))
            End Select
        Next
    End Sub

    Private Sub FinPassage(ByVal Temps As Double)
        PassagesJeu -= 1
        If PassagesJeu > 0 Then
            Programmer(Temps, 0)
        Else
            CallB_Aff_FIN = True
        End If
    End Sub

    ' Un événement du jeu, envoyé par Horloge1.
    Private Sub Envoyer(ByVal E As MainArp.EvtArp)
        Dim Canal As Midi.Channel = CType(CInt(E.Canal), Midi.Channel)

        SyncLock VerrouJeu
            If SortieMidi(ChoixSortieMidi).IsOpen = False Then SortieMidi(ChoixSortieMidi).Open()
            Select Case E.Genre
                Case "PRG"
                    SortieMidi(ChoixSortieMidi).SendProgramChange(Canal, CType(E.Donnée1, Midi.Instrument))
                Case "CTRL"
                    SortieMidi(ChoixSortieMidi).SendControlChange(Canal, CType(E.Donnée1, Midi.Control), E.Donnée2)
                Case "NoteOn"
                    SortieMidi(ChoixSortieMidi).SendNoteOn(Canal, CType(E.Donnée1, Midi.Pitch), E.Donnée2)
                    NotesEnCours.Add(E.Canal * 128 + E.Donnée1)
                Case "NoteOff"
                    ' Une note déjà coupée (ToutesNotesOff) ne l'est pas deux fois.
                    If NotesEnCours.Remove(E.Canal * 128 + E.Donnée1) Then
                        SortieMidi(ChoixSortieMidi).SendNoteOff(Canal, CType(E.Donnée1, Midi.Pitch), 0)
                    End If
            End Select
        End SyncLock
    End Sub

    ''' <summary>
    ''' F5 pendant le jeu : l'arpège est recalculé avec les réglages du moment et le jeu reprend là
    ''' où il en était.
    ''' </summary>
    Private Sub ReCalcul()
        Dim Position As Double = Horloge1.Time - DébutPassage

        StopRecalcul()

        Calcul_AutoVoicingZ()
        MainArp.CalculArp(False)
        ListeJeu = New List(Of MainArp.EvtArp)(MainArp.Evénements)

        ' L'horloge repart de 0 : le passage est placé pour que Position tombe à 0.
        Programmer(-Position, Position)
        Tempo_Aff_EventH.Start()
        Horloge1.Start()
    End Sub

    ''' <summary>
    ''' Coupe les notes qui sonnent : celles lancées par le jeu et celles de l'écoute d'un accord.
    ''' </summary>
    Private Sub ToutesNotesOff()
        SyncLock VerrouJeu
            If NotesEnCours.Count > 0 Then
                If SortieMidi(ChoixSortieMidi).IsOpen = False Then SortieMidi(ChoixSortieMidi).Open()
                For Each Clé As Integer In NotesEnCours
                    SortieMidi(ChoixSortieMidi).SendNoteOff(CType(Clé \ 128, Midi.Channel), CType(Clé Mod 128, Midi.Pitch), 0)
                Next
                NotesEnCours.Clear()
            End If
        End SyncLock
        CouperJouerAccord2()
    End Sub

    ''' <summary>
    ''' Fin du jeu : Horloge1 s'arrête et son programme est vidé, les notes qu'elle avait lancées
    ''' sont coupées et les entrées MIDI fermées. La sortie reste ouverte.
    ''' </summary>
    Private Sub Fermer_MIDI()
        Horloge1.Stop()
        Horloge1.Reset()
        ToutesNotesOff()
        FermerEntréeMIDI()
    End Sub

    ''' <summary>
    ''' Ecoute d'un accord (Ctrl + clic) : ses notes, de la fondamentale à l'octave OctaveEcoute vers
    ''' l'aigu, sur le canal CanalEcoute à la vélocité VéloEcoute, jusqu'à CouperJouerAccord2.
    ''' </summary>
    Private Sub JouerAccord(ByVal Accord As String)
        Dim Notes() As String = Split(Harmonie.Trad_ListeNotesEnD(Harmonie.Det_NotesAccord(Accord), "-"), "-")
        Dim Canal As Midi.Channel = CType(CInt(Val(CanalEcoute.Text)) - 1, Midi.Channel)
        Dim Précédente As Integer = -1
        Dim N As Integer

        If SortieMidi(ChoixSortieMidi).IsOpen = False Then SortieMidi(ChoixSortieMidi).Open()
        CouperJouerAccord2()
        AccordJouerPiano.Raz_NotesJouéesPiano()
        For Each Nom As String In Notes
            N = Harmonie.ListNotesd.IndexOf(Trim(Nom) & CStr(OctaveEcoute.Value))
            If N < 0 Then Continue For
            Do While N <= Précédente
                N += 12
            Loop
            If N > 127 Then Exit For
            SortieMidi(ChoixSortieMidi).SendNoteOn(Canal, CType(N, Midi.Pitch), CInt(VéloEcoute.Value))
            AccordJouerPiano.Notes.Add(N)
            Précédente = N
        Next
        AccordAEtéJoué = True
    End Sub

    ''' <summary>
    ''' Coupe l'accord écouté (JouerAccord, JouerAccord123) sur le canal d'écoute.
    ''' </summary>
    Private Sub CouperJouerAccord2()
        If AccordJouerPiano.Notes Is Nothing OrElse AccordJouerPiano.Notes.Count = 0 Then Exit Sub
        If SortieMidi(ChoixSortieMidi).IsOpen = False Then SortieMidi(ChoixSortieMidi).Open()
        For Each N As Integer In AccordJouerPiano.Notes
            SortieMidi(ChoixSortieMidi).SendNoteOff(CType(CInt(Val(CanalEcoute.Text)) - 1, Midi.Channel), CType(N, Midi.Pitch), 0)
        Next
        AccordJouerPiano.Raz_NotesJouéesPiano()
    End Sub

    ''' <summary>
    ''' Efface l'affichage des notes de l'accord écouté.
    ''' </summary>
    Private Sub RAZ_AffNoteAcc()
        AccordAEtéAff = False
        RAZ_CouleursPiano()
    End Sub

    Private Sub PlayToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PlayToolStripMenuItem.Click
        PlayHyperArp()
    End Sub

    ''' <summary>
    ''' Choix d'une autre sortie MIDI : l'ancienne est fermée, la nouvelle est ouverte et remise à
    ''' zéro, et son numéro est gardé dans le registre pour le prochain démarrage (CréationRegistry).
    ''' </summary>
    Private Sub ComboMidiOut_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboMidiOut.SelectedIndexChanged
        If EnChargement Then Exit Sub

        ToutesNotesOff()
        FermerMidi()
        ChoixSortieMidi = ComboMidiOut.SelectedIndex
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\CalquesMIDI\HyperArp\Préférences", "ChoixSortieMIDI", CStr(ChoixSortieMidi))
        MIDIReset()
    End Sub

    ''' <summary>
    ''' Affiche la dernière note reçue sur l'entrée MIDI et son canal. Le rappel de l'entrée range
    ''' la note (N_Note), le canal (Canal) et demande l'affichage (AfficherNote) ; sans entrée rien
    ''' n'est demandé.
    ''' </summary>
    Private Sub Timer_Aff_MidiIn_Tick(sender As Object, e As EventArgs) Handles Timer_Aff_MidiIn.Tick
        If AfficherNote Then
            Label19.Text = Harmonie.ValNoteCubase(N_Note)
            Label21.Text = CStr(Canal + 1)
            AfficherNote = False
        End If
    End Sub

End Class
