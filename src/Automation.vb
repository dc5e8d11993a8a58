' Onglet Automation : courbes de contrôleurs sur les mesures de Grid2.
Public Class Automation

    Public TabCourbes As New List(Of ComboBox)
    Public PListAcc As String = ""
    Public PListMarq As String = ""

    Public Sub Clear_Courbes()
    End Sub
    Public Sub Init_ControlSys()
    End Sub
    Public Sub F4_Refresh()
    End Sub

End Class
