' Editeur de batterie (canal 10) : la fenêtre F2 montre les accords et marqueurs de Grid2.
Public Class DrumEdit

    Public F2 As New Form
    Public PGridOrigine As String = ""
    Public PLangue As String = "fr"
    Public PListAcc As String = ""
    Public PListMarq As String = ""
    Public PMétrique As String = "4/4"
    Public PNbMesures As Integer = 60
    Public PnbRépétitionMax As Integer = 16
    Private ReadOnly Canal As Integer

    Public Sub New(ByVal Canal As Integer)
        Me.Canal = Canal
    End Sub

    Default Public ReadOnly Property Cellule(ByVal Actif As Boolean, ByVal Ligne As Integer, ByVal Mesure As Integer, ByVal Temps As Integer, ByVal Pas As Integer) As String
        Get
            Return ""
        End Get
    End Property

    Public Sub Construction_F2()
    End Sub
    Public Sub F2_Refresh()
    End Sub
    Public Sub FocusSurA()
    End Sub
    Public Sub Refresh_Drums_Init()
    End Sub
    Public Sub Restit_ClipAnnuler()
    End Sub

End Class
