Partial Public Class Form1

    ' Aides du moteur d'arpèges et de l'export MIDI.

    ' Colonnes des accords joués (lues par Tempo_Aff_EventH_Tick), remplies par MainArp.CalculArp.
    Friend Arrangement1 As New Arrangement

    ' Les 42 blocs : 6 pistes MIDI (0..5) par variation (0..6).
    Private Function Det_IndexGénérateur(ByVal PisteMidi As Integer, ByVal Magnéto As Integer) As Integer
        Return Magnéto * 6 + PisteMidi
    End Function
    Private Function Det_IndexPisteMidi(ByVal IndexBloc As Integer) As Integer
        Return IndexBloc Mod 6
    End Function
    ' Pan du bloc : 1 gauche, 2 centre, 3 droite (centre si aucun bouton n'est coché).
    Private Function Det_PAN(ByVal IdxGen As Integer) As Integer
        If PisteRadio1(IdxGen).Checked Then Return 1
        If PisteRadio3(IdxGen).Checked Then Return 3
        Return 2
    End Function
    ' Variation (0..6) de la colonne Index, que ChoixVariationGrid2 colorie en ligne 4..10 de Grid2
    ' et garde dans TableEventH.
    Private Function IdentVariation(ByVal Index As Integer) As Integer
        Return TableEventH(Index, 1, 1).NumMagnéto
    End Function
    Private Function Det_NomFichMIDI() As Boolean
        Det_NomFichMIDI = True

        If LangueIHM = "fr" Then SaveFileDialog1.Title = "Export MIDI" Else SaveFileDialog1.Title = "MIDI Export"
        SaveFileDialog1.Filter = "MIDI Files (*.mid*)|*.mid"
        SaveFileDialog1.OverwritePrompt = True
        SaveFileDialog1.InitialDirectory = CheminFichierMIDI
        SaveFileDialog1.FileName = ""

        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            FichierMIDI = SaveFileDialog1.FileName
            Dim DirInfo As IO.FileInfo = My.Computer.FileSystem.GetFileInfo(FichierMIDI)
            CheminFichierMIDI = DirInfo.DirectoryName
        Else
            Det_NomFichMIDI = False
        End If
    End Function

    ' Dossier temporaire, pour MainArp.
    Friend ReadOnly Property Récup_CTemp As String
        Get
            Return Création_CTemp()
        End Get
    End Property

    ' Ecrit un fichier MIDI standard (format 1, 480 tics par noire) dans Création_CTemp() à partir
    ' du fichier texte Chemin au format de CalquesMIDI.txt (séparateur ";") :
    '   NomFichier;nom        -> Création_CTemp()\nom.mid
    '   Tempo;120   Métrique;4/4   Marqueur;texte;début
    '   NomPiste;k;nom        (pistes 0..NbPistes-1, après la piste du tempo)
    '   Note;k;canal 1-16;note;début;durée;vélocité
    '   PRG;k;canal;programme;début   CTRL;k;canal;contrôleur;valeur;début
    ' Début et durée en doubles croches (16 par mesure de 4/4), décimales avec un point.
    Friend Sub Création_MidiFile(ByVal Chemin As String, ByVal NbPistes As Integer)
        Dim Latin1 As System.Text.Encoding = System.Text.Encoding.GetEncoding("iso-8859-1")
        Dim NomFichier As String = "FichierMIDI"
        Dim Tempo As Double = 120
        Dim Num As Integer = 4, Dén As Integer = 4
        ' Evénements de chaque piste (0 = piste du tempo) : tic, ordre à tic égal, octets.
        Dim Pistes(NbPistes) As List(Of Tuple(Of Long, Integer, Byte()))
        Dim Meta = Function(Typ As Byte, Texte As String) As Byte()
                       Dim b() As Byte = Latin1.GetBytes(Texte)
                       Return New Byte() {&HFF, Typ, CByte(b.Length)}.Concat(b).ToArray()
                   End Function
        Dim Tic = Function(Pos As String) As Long
                      Return CLng(Val(Pos) * 120)
                  End Function

        For k As Integer = 0 To NbPistes
            Pistes(k) = New List(Of Tuple(Of Long, Integer, Byte()))
        Next

        For Each Ligne As String In IO.File.ReadAllLines(Chemin)
            Dim C() As String = Split(Ligne, ";")
            Select Case Trim(C(0))
                Case "NomFichier"
                    NomFichier = Trim(C(1))
                Case "Tempo"
                    If Val(C(1)) > 0 Then Tempo = Val(C(1))
                Case "Métrique"
                    If Val(Split(C(1) & "/", "/")(1)) > 0 Then
                        Num = Val(Split(C(1), "/")(0))
                        Dén = Val(Split(C(1), "/")(1))
                    End If
                Case "Marqueur"
                    Pistes(0).Add(Tuple.Create(Tic(C(2)), 0, Meta(6, C(1))))
                Case "NomPiste"
                    Pistes(Val(C(1)) + 1).Add(Tuple.Create(0L, -1, Meta(3, C(2))))
                Case "Note"
                    Dim Canal As Byte = CByte(Val(C(2)) - 1)
                    Dim Note As Byte = CByte(Val(C(3)))
                    ' Une vélocité de 0 ferait de la note un NoteOff : elle devient 1.
                    Dim Vélo As Byte = CByte(Math.Max(Val(C(6)), 1))
                    Pistes(Val(C(1)) + 1).Add(Tuple.Create(Tic(C(4)), 2, New Byte() {CByte(&H90 Or Canal), Note, Vélo}))
                    Pistes(Val(C(1)) + 1).Add(Tuple.Create(Tic(C(4)) + CLng(Val(C(5)) * 120), 1, New Byte() {CByte(&H80 Or Canal), Note, 0}))
                Case "PRG"
                    Pistes(Val(C(1)) + 1).Add(Tuple.Create(Tic(C(4)), 0, New Byte() {CByte(&HC0 Or (Val(C(2)) - 1)), CByte(Val(C(3)))}))
                Case "CTRL"
                    Pistes(Val(C(1)) + 1).Add(Tuple.Create(Tic(C(5)), 0, New Byte() {CByte(&HB0 Or (Val(C(2)) - 1)), CByte(Val(C(3))), CByte(Val(C(4)))}))
            End Select
        Next

        Dim µs As Integer = CInt(60000000 / Tempo)
        Pistes(0).Insert(0, Tuple.Create(0L, -1, New Byte() {&HFF, &H51, 3, CByte(µs >> 16 And 255), CByte(µs >> 8 And 255), CByte(µs And 255)}))
        Pistes(0).Insert(0, Tuple.Create(0L, -1, New Byte() {&HFF, &H58, 4, CByte(Num), CByte(Math.Log(Dén, 2)), 24, 8}))
        Pistes(0).Insert(0, Tuple.Create(0L, -1, Meta(3, NomFichier)))

        Using Fich As New IO.FileStream(Création_CTemp() & "\" & NomFichier & ".mid", IO.FileMode.Create)
            Dim Ecrire = Sub(Octets() As Byte) Fich.Write(Octets, 0, Octets.Length)
            Ecrire(New Byte() {&H4D, &H54, &H68, &H64, 0, 0, 0, 6, 0, 1, CByte((NbPistes + 1) >> 8), CByte((NbPistes + 1) And 255), 1, &HE0})
            For k As Integer = 0 To NbPistes
                Dim Corps As New List(Of Byte)
                Dim Avant As Long = 0
                For Each E In Pistes(k).OrderBy(Function(x) x.Item1).ThenBy(Function(x) x.Item2)
                    ' Delta en quantité de longueur variable (7 bits par octet, poids fort d'abord).
                    Dim Delta As Long = E.Item1 - Avant
                    Dim Vlq As New List(Of Byte) From {CByte(Delta And 127)}
                    Delta >>= 7
                    Do While Delta > 0
                        Vlq.Insert(0, CByte((Delta And 127) Or 128))
                        Delta >>= 7
                    Loop
                    Corps.AddRange(Vlq)
                    Corps.AddRange(E.Item3)
                    Avant = E.Item1
                Next
                Corps.AddRange(New Byte() {0, &HFF, &H2F, 0})
                Ecrire(New Byte() {&H4D, &H54, &H72, &H6B, CByte(Corps.Count >> 24 And 255), CByte(Corps.Count >> 16 And 255), CByte(Corps.Count >> 8 And 255), CByte(Corps.Count And 255)})
                Ecrire(Corps.ToArray())
            Next
        End Using
    End Sub

End Class
