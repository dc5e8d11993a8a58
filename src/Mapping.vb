' Fenêtre Mapping (Outils > Mapping) : rien n'en est lu, une boîte avec Fermer.
Public Class Mapping
    Inherits BoiteFermer

    Public Sub New()
        MyBase.New("Mapping")
    End Sub

End Class
