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
