Imports System.Globalization

' Moteur d'arpèges : transforme la grille d'accords et les blocs en événements MIDI.
Module MainArp

    Public LesPistes As New List(Of Piste)

    ' Un événement préparé par CalculArp pour le jeu (PlayArp). Temps en noires depuis le début de
    ' la plage (Début). Genre : "PRG" (Donnée1 = programme), "CTRL" (Donnée1 = contrôleur 7 volume
    ' ou 10 pan, Donnée2 = valeur), "NoteOn" / "NoteOff" (Donnée1 = note, Donnée2 = vélocité),
    ' "Accord" (Donnée1 = colonne de Grid2 de l'accord), "Mesure" (Donnée1 = colonne de la mesure)
    ' et "Fin" (fin de la plage). Canal = 0..15.
    Public Class EvtArp
        Public Temps As Double
        Public Genre As String
        Public Canal As Byte
        Public Donnée1 As Integer
        Public Donnée2 As Integer
    End Class

    ' Les événements du dernier CalculArp, triés par temps ; à temps égal PRG et CTRL d'abord,
    ' puis NoteOff, puis NoteOn.
    Public Evénements As New List(Of EvtArp)
    ' Récup_Répéter : le jeu reprend la plage, autant de fois que Loops (NbBoucles) l'indique.
    Public Boucler As Boolean

    ' Lignes Note / PRG / CTRL du fichier texte de l'export, par piste (0..17).
    Private LignesPiste(17) As List(Of String)
    ' Notes de l'accord en cours (ou des éditeurs), mises au jeu et à l'export par Ajouter_NotesAccord.
    Private NotesAccord As New List(Of (Bloc As Integer, Canal As Byte, Note As Integer, Début As Double, Fin As Double, Vélo As Integer))

    Public Sub CalculArp(ByVal Export As Boolean)
        Dim F As Form1 = Application.OpenForms.OfType(Of Form1)().Last()
        Dim Répets() As String = Split(F.Récup_Répet2, ",")
        Dim Notes() As String = Split(F.Récup_notesAcc2, ",")
        Dim Accords() As String = Split(F.Récup_Acc, ",")
        Dim Magnétos() As String = Split(F.Récup_NumMagnéto, ",")
        Dim Colonnes() As String = Split(F.Récup_NumAcc, ",")
        Dim Marqueurs() As String = Split(F.Récup_MRQ, ",")
        ' Le jeu envoie toujours programme, pan et volume ; l'export seulement si demandé.
        Dim AvecCTRL As Boolean = (Not Export) OrElse F.Récup_ExportCTRL
        Dim Métrique() As String = Split(Trim(F.Métrique.Text) & "/", "/")
        Dim Temps As Double = 4 / IIf(Val(Métrique(1)) > 0, Val(Métrique(1)), 4)
        Dim Mesure As Double = IIf(Val(Métrique(0)) > 0, Val(Métrique(0)), 4) * Temps
        Dim Début As Double = 0
        Dim NumMesure As Integer = F.PDébut
        Dim DernierPRG(15), DernierPAN(15) As Integer
        Dim VolumeEnvoyé(15) As Boolean
        Dim i, p, m As Integer

        Boucler = F.Récup_Répéter
        Evénements.Clear()
        For p = 0 To UBound(LignesPiste)
            LignesPiste(p) = New List(Of String)
        Next
        For i = 0 To 15
            DernierPRG(i) = -1
            DernierPAN(i) = -1
        Next
        F.Arrangement1.NumAccords.NumAcc.Clear()
        F.Arrangement1.NumAccords.PointeurLect = 0
        F.ListNumMes = New List(Of String)
        Dim LignesMarqueurs As New List(Of String)

        For i = 0 To UBound(Répets)
            Dim NbMesures As Integer = Val(Répets(i))
            Dim Longueur As Double = NbMesures * Mesure
            Dim Variation As Integer = Val(Elément(Magnétos, i))
            Dim Col As Integer = Val(Elément(Colonnes, i))
            Dim NotesAcc As List(Of Integer) = Det_NotesMidi(Elément(Notes, i))
            Dim Fondamentale As Integer = Det_Fondamentale(Elément(Accords, i), NotesAcc)

            Ajouter(Début, "Accord", 0, Col, 0)
            F.Arrangement1.NumAccords.NumAcc.Add(Trim(Str(Col)))
            For m = 0 To NbMesures - 1
                Ajouter(Début + m * Mesure, "Mesure", 0, NumMesure, 0)
                F.ListNumMes.Add(Trim(Str(NumMesure)))
                NumMesure += 1
            Next
            If Trim(Elément(Marqueurs, i)) <> "" Then LignesMarqueurs.Add("Marqueur;" & Trim(Elément(Marqueurs, i)) & ";" & Txt(Début * 4))

            ' Les six blocs de la variation de l'accord ; un bloc muet ne joue pas.
            For p = 0 To 5
                If Not CBool(F.Récup_Mute(p, Variation)) Then Continue For
                Dim Canal As Byte = LesPistes(p).Canal

                If AvecCTRL Then
                    Dim PRG As Integer = Val(F.Récup_PRG(p, Variation))
                    If PRG >= 0 And PRG <> DernierPRG(Canal) Then
                        Ajouter(Début, "PRG", Canal, PRG, 0)
                        LignesPiste(p).Add("PRG;" & p & ";" & (Canal + 1) & ";" & PRG & ";" & Txt(Début * 4))
                        DernierPRG(Canal) = PRG
                    End If
                    Dim PAN As Integer = Val(F.Récup_PAN(p, Variation))
                    If PAN <> DernierPAN(Canal) Then
                        AjouterCtrl(p, Canal, Midi.Control.Pan, PAN, Début)
                        DernierPAN(Canal) = PAN
                    End If
                    If Not VolumeEnvoyé(Canal) AndAlso F.Récup_VolumeActif(p) Then
                        Dim Volume As Integer = Val(F.Récup_Volume(p))
                        AjouterCtrl(p, Canal, Midi.Control.Volume, Volume, Début)
                        VolumeEnvoyé(Canal) = True
                    End If
                End If

                Arpège(F, p, Variation, Canal, NotesAcc, Fondamentale, Début, Longueur, Mesure, Temps)
            Next
            Ajouter_NotesAccord(F.FiltreUni.Checked)

            Début += Longueur
        Next
        Editeurs(F, Mesure, Début, AvecCTRL)
        ' Les notes des éditeurs ne sont pas celles des blocs : Filtre Unisson ne les touche pas.
        Ajouter_NotesAccord(False)
        Ajouter(Début, "Fin", 0, 0, 0)

        ' Tri stable : par temps, puis PRG/CTRL, NoteOff, NoteOn, le reste.
        Evénements = Evénements.OrderBy(Function(e) e.Temps).ThenBy(Function(e) Rang(e.Genre)).ToList()

        If Export Then
            ' Fichier texte au format de CalquesMIDI.txt, une piste par bloc qui joue, puis
            ' Création_MidiFile écrit Création_CTemp()\djgbv58147.mid.
            Dim FichierTexte As String = F.Récup_CTemp & "\ArpMIDI.txt"
            Dim NbPistes As Integer = 0
            Using Ecr As New IO.StreamWriter(FichierTexte, False)
                Ecr.WriteLine("NomFichier;djgbv58147")
                Ecr.WriteLine("Tempo;" & Trim(Str(F.Tempo.Value)))
                Ecr.WriteLine("Métrique;" & Trim(F.Métrique.Text))
                For Each Ligne As String In LignesMarqueurs
                    Ecr.WriteLine(Ligne)
                Next
                For p = 0 To UBound(LignesPiste)
                    If LignesPiste(p).Count = 0 Then Continue For
                    Ecr.WriteLine("NomPiste;" & NbPistes & ";" & LesPistes(p).Nom)
                    For Each Ligne As String In LignesPiste(p)
                        ' Le numéro de bloc devient le numéro de piste du fichier.
                        Dim Champs() As String = Split(Ligne, ";")
                        Champs(1) = NbPistes
                        Ecr.WriteLine(Join(Champs, ";"))
                    Next
                    NbPistes += 1
                Next
            End Using
            F.Création_MidiFile(FichierTexte, NbPistes)
        End If
    End Sub

    ' Ce que les éditeurs ajoutent à la plage (de 0 à Fin, en noires ; la mesure Début au temps 0) :
    ' les notes des piano rolls 1 à 5 sur les pistes 7, 8, 9, 11 et 12, les coups de la batterie
    ' sur la piste 10 (au canal de la batterie), et les courbes d'automation (avec les
    ' contrôleurs), la courbe i sur la piste i + 1.
    Private Sub Editeurs(ByVal F As Form1, ByVal Mesure As Double, ByVal Fin As Double, ByVal AvecCTRL As Boolean)
        Dim PistesRolls() As Integer = {6, 7, 8, 10, 11}
        Dim Origine As Double = (F.PDébut - 1) * Mesure
        ' Temps d'un pas (double croche) d'un éditeur qui a PasMesure pas par mesure.
        Dim Position = Function(Pas As Integer, PasMesure As Integer) (Pas \ PasMesure) * Mesure + (Pas Mod PasMesure) / 4 - Origine
        Dim p As Integer
        Dim t As Double

        ' Piano rolls : 16 doubles croches par mesure.
        For r As Integer = 0 To 4
            p = PistesRolls(r)
            For Each n As PianoRoll.NotesCCC In F.listPIANOROLL(r).ListNotes
                t = Position(n.Début, 16)
                If t >= 0 And t < Fin Then AjouterNote(p, LesPistes(p).Canal, n.Hauteur, t, Math.Min(t + n.Durée / 4, Fin), n.Vélo)
            Next
        Next

        ' Batterie : une colonne par double croche, la note de l'instrument de la ligne.
        p = 9
        For Ligne As Integer = 1 To F.Drums.NotesBatterie.Length
            For Col As Integer = 1 To F.Drums.PNbMesures * F.Drums.PasParMesure()
                If F.Drums(False, Ligne, 1, 1, Col) <> "x" Then Continue For
                t = Position(Col - 1, F.Drums.PasParMesure())
                If t >= 0 And t < Fin Then AjouterNote(p, F.Drums.Canal - 1, F.Drums.NotesBatterie(Ligne - 1), t, Math.Min(t + 0.25, Fin), 100)
            Next
        Next

        ' Automation : la valeur de chaque mesure, au début de la mesure.
        For p = 0 To F.Automation1.Courbes.Count - 1
            Dim Ctrl As Integer = F.Automation1.Contrôleur(p)
            If Ctrl < 0 Or Not AvecCTRL Then Continue For
            For Each v In F.Automation1.Courbes(p)
                t = (v.Key - F.PDébut) * Mesure
                If t < 0 Or t >= Fin Then Continue For
                AjouterCtrl(p, LesPistes(p).Canal, Ctrl, v.Value, t)
            Next
        Next
    End Sub

    ' Joue le motif du bloc (p, Variation) sur les notes de l'accord, de Début à Début + Longueur.
    Private Sub Arpège(ByVal F As Form1, ByVal p As Integer, ByVal Variation As Integer, ByVal Canal As Byte, ByVal NotesAcc As List(Of Integer), ByVal Fondamentale As Integer, ByVal Début As Double, ByVal Longueur As Double, ByVal Mesure As Double, ByVal Temps As Double)
        Dim Durée As Double = Det_Durée(F.Récup_Durée(p, Variation))
        Dim Motif As String = Replace(F.Récup_Motif(p, Variation), " ", "")
        Dim Transp As Integer = Val(F.Récup_Octave(p, Variation))
        Dim Dyn As Integer = Val(F.Récup_Dyn(p, Variation))
        Dim Accent As Integer = Val(F.Récup_Accent(p, Variation))      ' "off" donne 0, "+15" 15
        Dim Souche As Integer = Math.Max(Val(F.Récup_Souche(p, Variation)) - 1, 0)
        Dim Retard As Double = Val(F.Récup_Retard(p, Variation)) * Durée
        Dim Echo As Boolean = CBool(F.Récup_Delay(p, Variation))
        ' Case "Début" : la première note de l'accord prend la dynamique de début Dyn2.
        Dim DébutDyn As Boolean = CBool(F.Récup_DébutSouche(p, Variation))
        Dim Dyn2 As Integer = Val(F.Récup_Dyn2(p, Variation))
        Dim Fin As Double = Début + Longueur
        Dim s As Integer = 0
        Dim t As Double

        If Durée > Longueur Then Durée = Longueur
        t = Début + Retard
        Do While t < Fin - 0.000001
            Dim Vélo As Integer = IIf(s = 0 And DébutDyn, Dyn2, Dyn)
            Dim PosMesure As Double = (t - Début) Mod Mesure
            ' Accents sur le temps 1, ou sur les temps 1 et 3 (Accent1_3).
            If Math.Abs(PosMesure) < 0.000001 Or (F.Accent1_3 And Math.Abs(PosMesure - 2 * Temps) < 0.000001) Then Vélo += Accent
            Vélo = Math.Min(Math.Max(Vélo, 1), 127)
            Dim FinNote As Double = Math.Min(t + Durée, Fin)
            For Each N As Integer In Det_NotesPas(F, Motif, NotesAcc, Fondamentale, s + Souche)
                N += Transp
                If N < 0 Or N > 127 Then Continue For
                If Echo Then
                    ' Delay : la note est répétée une demi-valeur plus tard, moitié moins fort.
                    Dim Milieu As Double = t + (FinNote - t) / 2
                    AjouterNote(p, Canal, N, t, Milieu, Vélo)
                    AjouterNote(p, Canal, N, Milieu, FinNote, Math.Max(Vélo \ 2, 1))
                Else
                    AjouterNote(p, Canal, N, t, FinNote, Vélo)
                End If
            Next
            s += 1
            t = Début + Retard + s * Durée
        Loop
    End Sub

    ' Notes jouées au pas k du motif. Les notes de l'accord vont du grave à l'aigu.
    Private Function Det_NotesPas(ByVal F As Form1, ByVal Motif As String, ByVal NotesAcc As List(Of Integer), ByVal Fondamentale As Integer, ByVal k As Integer) As List(Of Integer)
        Dim R As New List(Of Integer)
        Dim n As Integer = NotesAcc.Count
        If n = 0 Then Return R
        Select Case Motif
            Case "ArpMotif1"        ' montant
                R.Add(NotesAcc(k Mod n))
            Case "ArpMotif2"        ' descendant
                R.Add(NotesAcc(n - 1 - (k Mod n)))
            Case "ArpMotif3"        ' montant puis descendant
                If n = 1 Then
                    R.Add(NotesAcc(0))
                Else
                    Dim j As Integer = k Mod (2 * n - 2)
                    R.Add(NotesAcc(IIf(j < n, j, 2 * n - 2 - j)))
                End If
            Case "RépétitionV1", "RépétitionV2", "RépétitionV3"     ' une voix répétée, V1 = la plus grave
                R.Add(NotesAcc(Math.Min(Val(Right(Motif, 1)) - 1, n - 1)))
            Case "Perso1", "Perso2", "Perso3", "Perso4", "Perso5", "Perso6"
                ' Grille Perso : une colonne par pas (à partir de 1), une ligne par voix (ligne 1 =
                ' V1, la plus grave) ; "*" = la voix joue.
                Dim G As FlexCell.Grid = F.MotifsPerso(Val(Right(Motif, 1)) - 1)
                Dim Col As Integer = (k Mod (G.Cols - 1)) + 1
                For Ligne As Integer = 1 To Math.Min(G.Rows - 1, n)
                    If Trim(G.Cell(Ligne, Col).Text) = "*" Then R.Add(NotesAcc(Ligne - 1))
                Next
            Case "FullChord"
                R.AddRange(NotesAcc)
            Case "No3rdChord"       ' sans la tierce (3 ou 4 demi-tons au-dessus de la fondamentale)
                R.AddRange(NotesAcc.Where(Function(x) ((x - Fondamentale) Mod 12 + 12) Mod 12 <> 3 And ((x - Fondamentale) Mod 12 + 12) Mod 12 <> 4))
            Case "No5thChord"       ' sans la quinte juste
                R.AddRange(NotesAcc.Where(Function(x) ((x - Fondamentale) Mod 12 + 12) Mod 12 <> 7))
            Case "Motif1Chord"      ' basse seule, puis les autres notes ensemble
                If k Mod 2 = 0 Or n = 1 Then
                    R.Add(NotesAcc(0))
                Else
                    R.AddRange(NotesAcc.Skip(1))
                End If
        End Select
        Return R
    End Function

    ' Valeur des notes en noires : ronde, blanche, noire, croche, double croche.
    Private Function Det_Durée(ByVal Durée As String) As Double
        Select Case Trim(Durée)
            Case "RN", "WN" : Return 4
            Case "BL", "HN" : Return 2
            Case "CR", "EN" : Return 0.5
            Case "DC", "SN" : Return 0.25
            Case Else : Return 1
        End Select
    End Function

    ' "C3 E3 G3" (noms de ValNoteCubase) en numéros de notes MIDI, du grave à l'aigu.
    Private Function Det_NotesMidi(ByVal NotesAcc As String) As List(Of Integer)
        Dim R As New List(Of Integer)
        For Each Nom As String In Split(Trim(NotesAcc), " ")
            Dim N As Integer = Harmonie.ValNoteCubase.IndexOf(UCase(Trim(Nom)))
            If N >= 0 Then R.Add(N)
        Next
        R.Sort()
        Return R
    End Function

    ' Classe de hauteur (0..11) de la fondamentale d'un accord ("C", "A m", "Bb 7", "Sol 7"), ou à
    ' défaut celle de la note la plus grave.
    Private Function Det_Fondamentale(ByVal Accord As String, ByVal NotesAcc As List(Of Integer)) As Integer
        Dim Nom As String = Split(Trim(Accord) & " ", " ")(0)
        Dim Latins() As String = {"DO", "RÉ", "RE", "MI", "FA", "SOL", "LA", "SI"}
        Dim ValLatins() As Integer = {0, 2, 2, 4, 5, 7, 9, 11}
        Dim Base As Integer = -1
        Dim Reste As String = ""
        For i As Integer = 0 To UBound(Latins)
            If UCase(Nom).StartsWith(Latins(i)) Then
                Base = ValLatins(i)
                Reste = Mid(Nom, Len(Latins(i)) + 1)
                Exit For
            End If
        Next
        If Base = -1 And Nom <> "" Then
            Base = "C D EF G A B".IndexOf(UCase(Left(Nom, 1)))
            Reste = Mid(Nom, 2)
        End If
        If Base < 0 Then
            If NotesAcc.Count = 0 Then Return 0
            Return NotesAcc(0) Mod 12
        End If
        If Reste.StartsWith("#") Then Base += 1
        If Reste.StartsWith("b") Then Base += 11
        Return Base Mod 12
    End Function

    ' Contrôleur Ctrl à Valeur sur la piste p, au jeu et à l'export.
    Private Sub AjouterCtrl(ByVal p As Integer, ByVal Canal As Byte, ByVal Ctrl As Integer, ByVal Valeur As Integer, ByVal Temps As Double)
        Ajouter(Temps, "CTRL", Canal, Ctrl, Valeur)
        LignesPiste(p).Add("CTRL;" & p & ";" & (Canal + 1) & ";" & Ctrl & ";" & Valeur & ";" & Txt(Temps * 4))
    End Sub

    Private Sub AjouterNote(ByVal p As Integer, ByVal Canal As Byte, ByVal N As Integer, ByVal Début As Double, ByVal Fin As Double, ByVal Vélo As Integer)
        NotesAccord.Add((p, Canal, N, Début, Fin, Vélo))
    End Sub

    ' Met les notes de l'accord au jeu et à l'export. Filtre Unisson : une note qu'un autre bloc
    ' fait déjà sonner à la même hauteur n'est pas rejouée.
    Private Sub Ajouter_NotesAccord(ByVal Filtre As Boolean)
        Dim Gardées As New HashSet(Of (Bloc As Integer, Canal As Byte, Note As Integer, Début As Double, Fin As Double, Vélo As Integer))
        For Each n In NotesAccord.OrderBy(Function(x) x.Début)
            If Filtre AndAlso Gardées.Any(Function(g) g.Bloc <> n.Bloc And g.Note = n.Note And g.Début <= n.Début And n.Début < g.Fin) Then Continue For
            Gardées.Add(n)
        Next
        For Each n In NotesAccord.Where(Function(x) Gardées.Contains(x))
            Ajouter(n.Début, "NoteOn", n.Canal, n.Note, n.Vélo)
            Ajouter(n.Fin, "NoteOff", n.Canal, n.Note, 0)
            LignesPiste(n.Bloc).Add("Note;" & n.Bloc & ";" & (n.Canal + 1) & ";" & n.Note & ";" & Txt(n.Début * 4) & ";" & Txt((n.Fin - n.Début) * 4) & ";" & n.Vélo)
        Next
        NotesAccord.Clear()
    End Sub

    Private Sub Ajouter(ByVal Temps As Double, ByVal Genre As String, ByVal Canal As Byte, ByVal Donnée1 As Integer, ByVal Donnée2 As Integer)
        Evénements.Add(New EvtArp With {.Temps = Temps, .Genre = Genre, .Canal = Canal, .Donnée1 = Donnée1, .Donnée2 = Donnée2})
    End Sub

    Private Function Rang(ByVal Genre As String) As Integer
        Select Case Genre
            Case "PRG", "CTRL" : Return 0
            Case "NoteOff" : Return 1
            Case "NoteOn" : Return 2
            Case Else : Return 3
        End Select
    End Function

    Private Function Elément(ByVal T() As String, ByVal i As Integer) As String
        If i > UBound(T) Then Return ""
        Return T(i)
    End Function

    ' Position en doubles croches, avec un point décimal (lu par Val).
    Private Function Txt(ByVal x As Double) As String
        Return x.ToString(CultureInfo.InvariantCulture)
    End Function

End Module

' Une piste MIDI d'un bloc.
Public Class Piste
    Public Nom As String
    Public Numéro As Byte
    Public Canal As Byte

    Public Sub New(ByVal Nom As String, ByVal Numéro As Byte, ByVal Canal As Byte)
        Me.Nom = Nom
        Me.Numéro = Numéro
        Me.Canal = Canal
    End Sub
End Class
