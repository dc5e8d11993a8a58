' Fenêtre Mute Optimization (Outils > Mute Optimization) : rien n'en est lu, une boîte avec Fermer.
Public Class AutomationSup
    Inherits BoiteFermer

    Public Sub New()
        MyBase.New("Mute Optimization")
    End Sub

End Class
