Partial Public Class Form1

    ' Démarrage : construction des onglets, de Grid2 et des blocs.

    Private THorsZone As New Zone

    Private Sub TONS_Création()
    End Sub
    Private Sub SUBSTITUTION_CREATION()
    End Sub
    Private Sub MODULATION_CREATION()
    End Sub
    Private Sub MOTIFSPERSO_Création()
    End Sub
    Private Sub CréationTabAccords()
    End Sub
    Private Sub Construction(ByVal Métrique As String, ByVal NbLignes As Integer)
    End Sub
    Private Sub Maj_TAccents(ByVal Métrique As String)
    End Sub
    Private Sub Maj_TMouvements()
    End Sub
    Private Sub Maj_LGam()
    End Sub
    Private Sub CAD_Création()
    End Sub
    Private Sub CAD_Construction()
    End Sub
    Private Sub Init_Fichier()
    End Sub
    Private Sub MajTabCoulZone()
    End Sub
    Private Sub MajTabCoulVariations()
    End Sub
    Private Sub Init_Tessiture()
    End Sub
    Private Function Calcul_Durée() As String
        Return ""
    End Function
    Private Sub TestInterfaceMIDI2()
    End Sub
    Private Sub INIT_Pistes()
    End Sub
    Private Sub INIT_Specific()
    End Sub
    Private Sub Maj_PRG(ByVal Index As Integer, ByVal maxTop As Integer, ByVal maxLeft As Integer, ByVal hauteurLabel As Integer, ByVal posEffets As Integer, ByVal coul1 As Color, ByVal coul2 As Color)
    End Sub

    ' Gestionnaires des blocs (joints par BLOCS_création).
    Private Sub PisteMute_MouseDown(sender As Object, e As MouseEventArgs)
    End Sub
    Private Sub PisteMute_CheckedChange(sender As Object, e As EventArgs)
    End Sub
    Private Sub PistePanel_MouseDown(sender As Object, e As MouseEventArgs)
    End Sub
    Private Sub SoloBout_MouseUp(sender As Object, e As MouseEventArgs)
    End Sub
    Private Sub NomduSon_TextChanged(sender As Object, e As EventArgs)
    End Sub
    Private Sub AffNomduson_MouseUp(sender As Object, e As MouseEventArgs)
    End Sub
    Private Sub PisteMotif_SelectedIndexChanged(sender As Object, e As EventArgs)
    End Sub
    Private Sub PisteMotif_Keydown(sender As Object, e As KeyEventArgs)
    End Sub
    Private Sub BoutMotif_MouseClick(sender As Object, e As MouseEventArgs)
    End Sub
    Private Sub PisteDurée_SelectedIndexChanged(sender As Object, e As EventArgs)
    End Sub
    Private Sub PisteDurée_Keydown(sender As Object, e As KeyEventArgs)
    End Sub
    Private Sub PisteAccent__SelectedIndexChanged(sender As Object, e As EventArgs)
    End Sub
    Private Sub PisteAccent_Keydown(sender As Object, e As KeyEventArgs)
    End Sub
    Private Sub PisteSouche__SelectedIndexChanged(sender As Object, e As EventArgs)
    End Sub
    Private Sub PisteSouche_Keydown(sender As Object, e As KeyEventArgs)
    End Sub
    Private Sub PisteDelay_CheckedChanged(sender As Object, e As EventArgs)
    End Sub
    Private Sub PisteDelay_MouseDown(sender As Object, e As MouseEventArgs)
    End Sub
    Private Sub PisteDelay_MouseUp(sender As Object, e As MouseEventArgs)
    End Sub
    Private Sub PisteDébut_CheckedChanged(sender As Object, e As EventArgs)
    End Sub
    Private Sub PisteOctave_SelectedIndexChanged(sender As Object, e As EventArgs)
    End Sub
    Private Sub PisteOctave_Keydown(sender As Object, e As KeyEventArgs)
    End Sub
    Private Sub PisteDyn_SelectedIndexChanged(sender As Object, e As EventArgs)
    End Sub
    Private Sub PisteDyn_Keydown(sender As Object, e As KeyEventArgs)
    End Sub
    Private Sub PisteDyn2_Keydown(sender As Object, e As KeyEventArgs)
    End Sub
    Private Sub PisteRadio1_MouseDown(sender As Object, e As MouseEventArgs)
    End Sub
    Private Sub PisteRadio2_MouseDown(sender As Object, e As MouseEventArgs)
    End Sub
    Private Sub PisteRadio3_MouseDown(sender As Object, e As MouseEventArgs)
    End Sub

End Class
