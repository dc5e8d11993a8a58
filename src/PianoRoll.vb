' Piano roll et chord roll : la fenêtre F1 montre les mesures, les calques accords / gammes / marqueurs et les notes.
Public Enum OrigPianoCourbe
    Piano
    Courbe
End Enum

Public Class PianoRoll

    Public Structure OrigPianoR
        Public Orig1 As OrigPianoCourbe
    End Structure

    Public Class NotesCCC
    End Class

    Public F1 As New Form
    Public ListCCC As New List(Of NotesCCC)
    Public Orig_PianoR As OrigPianoR
    Public flagAssist2_Z As Boolean
    Public PListAcc As String = ""
    Public PListGam As String = ""
    Public PListMarq As String = ""
    Public PListTon As String = ""
    Public PStartMeasure As Integer = 1
    Public PTopRow As Integer

    Public Sub F1_Refresh()
    End Sub
    Public Sub Maj_CalquesMIDI()
    End Sub
    Public Sub Nouv_CalquesMIDI()
    End Sub
    Public Sub Clear_Notes()
    End Sub
    Public Sub Clear_AllLayers()
    End Sub
    Public Sub Clear_Courbes()
    End Sub
    Public Sub Clear_graphique2()
    End Sub
    Public Sub Init_BarrOut()
    End Sub
    Public Sub Init_ControlSys()
    End Sub
    Public Sub Nouv_GridAssist1()
    End Sub
    Public Sub Graphique_Position()
    End Sub
    Public Sub AnnulerData2()
    End Sub
    Public Sub Charger_Notes(ByVal Ligne As String)
    End Sub
    Public Sub AddMarq(ByVal Nom As String, ByVal Position As String)
    End Sub
    Public Sub DeleteMarq(ByVal Position As String)
    End Sub
    Public Function Pré_VérifTransp(ByVal Col1 As Integer, ByVal Col2 As Integer, ByVal Valeur As Integer) As Boolean
        Return True
    End Function
    Public Sub ActionTransposer(ByVal Col1 As Integer, ByVal Col2 As Integer, ByVal Valeur As Integer)
    End Sub

End Class
