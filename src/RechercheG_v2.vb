' Recherche des gammes qui contiennent toutes les notes d'une liste d'accords.
Public Class RechercheG_v2

    Public Function ApparteanceG(ByVal Accords As String, ByVal Gammes As String) As String
        Return ""
    End Function

End Class
