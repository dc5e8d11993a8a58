Partial Public Class Form1

    ' Onglets d'harmonie : tonalités, cadences, substitutions, modulations.

    Private Avertis As String = ""

    Private Sub Cad_AnatoleMaj()
    End Sub
    Private Sub Cad_Forme2()
    End Sub
    Private Sub Cad_Forme3()
    End Sub
    Private Sub Cad_AnatoleMin()
    End Sub
    Private Sub Cad_Pseudo251Min()
    End Sub
    Private Sub Cad_PLagalMin()
    End Sub
    Private Sub Cad_HispaniqueMixte()
    End Sub
    Private Sub AfficherAccordSource(ByVal Accord As String)
    End Sub
    Private Sub Maj_Cadence(ByVal Accord As String, ByVal Tonalité As String)
    End Sub
    Private Function Det_Modulation(ByVal Modulation As String, ByVal Typ As String) As Integer
        Return 0
    End Function
    Private Sub Maj_ModulationRadioB2(ByVal Colonne As Integer)
    End Sub
    Private Sub RAZ_CouleurMarquée()
    End Sub
    Private Sub RAZ_CouleursPiano()
    End Sub

End Class
