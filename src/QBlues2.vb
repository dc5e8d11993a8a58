' Fenêtre Quick Blues (Outils > Quick Blues) : rien n'en est lu, une boîte avec Fermer.
Public Class QBlues2
    Inherits BoiteFermer

    Public Sub New()
        MyBase.New("Quick Blues")
    End Sub

End Class
