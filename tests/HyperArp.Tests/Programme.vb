Imports System.Reflection

' Les fenêtres partagent l'état des modules et MIDI_STUB_LOG : les tests passent un par un.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Aide des tests : démarre la fenêtre principale comme le programme, appelle ses membres privés,
' et répond aux boîtes MessageHV.
Public Module Programme

    Private Const Drapeaux As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    Public Function Démarrer() As HyperArp.Form1
        RépondreEnregistrer()
        Dim f As New HyperArp.Form1()
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Public Function Appeler(ByVal f As Object, ByVal Nom As String, ParamArray Args() As Object) As Object
        Dim m As MethodInfo = f.GetType().GetMethods(Drapeaux).First(Function(x) x.Name = Nom AndAlso x.GetParameters().Length = Args.Length)
        Return m.Invoke(f, Args)
    End Function

    Public Function Champ(ByVal f As Object, ByVal Nom As String) As Object
        Return f.GetType().GetField(Nom, Drapeaux).GetValue(f)
    End Function

    Public Sub FixerChamp(ByVal f As Object, ByVal Nom As String, ByVal Valeur As Object)
        f.GetType().GetField(Nom, Drapeaux).SetValue(f, Valeur)
    End Sub

    ' Centre de la cellule (Lig, Col) d'une grille, en coordonnées de la grille.
    Public Function CentreCellule(ByVal g As FlexCell.Grid, ByVal Lig As Integer, ByVal Col As Integer) As Point
        Dim x As Integer = g.Column(0).Width
        For i = g.LeftCol To Col - 1 : x += g.Column(i).Width : Next
        Dim y As Integer = 0
        For i = 0 To Lig - 1 : y += g.Row(i).Height : Next
        Return New Point(x + g.Column(Col).Width \ 2, y + g.Row(Lig).Height \ 2)
    End Function

    ' Le texte d'un accord glissé est lâché sur la ligne 2 de Grid2, colonne Col, comme Grid2
    ' reçoit le dépôt.
    Public Sub Déposer(ByVal f As HyperArp.Form1, ByVal Accord As String, ByVal Col As Integer)
        Dim p = f.Grid2.PointToScreen(CentreCellule(f.Grid2, 2, Col))
        Dim e As New DragEventArgs(New DataObject(DataFormats.Text, Accord), 0, p.X, p.Y, DragDropEffects.Copy, DragDropEffects.Copy)
        GetType(Control).GetMethod("OnDragDrop", Drapeaux).Invoke(f.Grid2, {e})
    End Sub

    ' Geste réel de la souris et du clavier (xdotool) sur l'écran de Xvfb : la fenêtre le reçoit
    ' comme d'un utilisateur, glisser-déposer de Mono compris. Rend la main une fois tout reçu.
    Public Sub Geste(ByVal Commandes As String)
        Using p As Process = Process.Start("xdotool", Commandes)
            Do Until p.HasExited
                Application.DoEvents()
                Threading.Thread.Sleep(5)
            Loop
        End Using
        For i = 1 To 100
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Next
    End Sub

    ' Glisse l'étiquette Source, bouton gauche tenu, jusqu'à la cellule (Lig, Col) de la grille.
    Public Sub Glisser(ByVal Source As Control, ByVal g As FlexCell.Grid, ByVal Lig As Integer, ByVal Col As Integer)
        Dim a = Source.PointToScreen(New Point(Source.Width \ 2, Source.Height \ 2))
        Dim b = g.PointToScreen(CentreCellule(g, Lig, Col))
        Dim Commandes = String.Format("mousemove {0} {1} sleep 0.2 mousedown 1 sleep 0.2", a.X, a.Y)
        For i = 1 To 8
            Commandes &= String.Format(" mousemove {0} {1} sleep 0.1", a.X + (b.X - a.X) * i \ 8, a.Y + (b.Y - a.Y) * i \ 8)
        Next
        Geste(Commandes & " sleep 0.2 mouseup 1")
    End Sub

    ' Réponse ("Yes", "No" ou "Cancel") à la question d'enregistrement (NouveauConfirm, une
    ' MsgBox) : "No" par défaut, pour qu'un projet modifié se ferme sans attendre. Chaque question
    ' posée est comptée dans QuestionsEnregistrer.
    Public RéponseEnregistrer As String = "No"
    Public QuestionsEnregistrer As Integer
    Private RépondeurEnregistrer As Timer

    Private Sub RépondreEnregistrer()
        If RépondeurEnregistrer IsNot Nothing Then RépondeurEnregistrer.Dispose()
        RépondeurEnregistrer = New Timer With {.Interval = 50}
        AddHandler RépondeurEnregistrer.Tick,
            Sub()
                For Each m In Application.OpenForms.OfType(Of Form)().Where(Function(x) x.Visible And x.GetType().Name = "MessageBoxForm").ToList()
                    If m.GetType().GetFields(Drapeaux).Any(Function(c) c.FieldType Is GetType(String) AndAlso {"*Voulez-vous l'enregistrer ?*", "*Do you want to save it?*"}.Any(Function(q) CStr(c.GetValue(m)) Like q)) Then
                        QuestionsEnregistrer += 1
                        m.GetType().GetMethod(RéponseEnregistrer & "Click", Drapeaux).Invoke(m, {m, EventArgs.Empty})
                    End If
                Next
            End Sub
        RépondeurEnregistrer.Start()
    End Sub

    Private Répondeur As Timer

    ' Ferme chaque MessageHV qui s'ouvre en donnant la réponse ; rend la liste des textes montrés.
    Public Function RépondreDialogues(ByVal Réponse As String) As List(Of String)
        Dim Textes As New List(Of String)
        If Répondeur IsNot Nothing Then Répondeur.Dispose()
        Dim t As New Timer With {.Interval = 50}
        Répondeur = t
        AddHandler t.Tick, Sub()
                               For Each m In Application.OpenForms.OfType(Of HyperArp.MessageHV)().ToList()
                                   If m.Visible Then
                                       Textes.Add(m.PContenuMess)
                                       m.PSortie = Réponse
                                       m.Close()
                                   End If
                               Next
                           End Sub
        t.Start()
        Return Textes
    End Function

End Module
