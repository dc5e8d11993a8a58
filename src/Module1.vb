Imports System.Runtime.CompilerServices

Module Module1

    ' Etat de chargement : vrai pendant la construction de la fenêtre et la lecture d'un projet.
    Public EnChargement As Boolean

    ' Couleurs des onglets Variation 1..7 (remplies par MajTabCoulVariations).
    Public TabCoulMagneto(6) As Color

    ' Couleurs des zones de tessiture TZone(0..12) et hors zone (remplies par MajTabCoulZone).
    Public TabCoulZone(12) As Color
    Public TabCoulHorsZone As Color

    ' Couleurs des accords des tables.
    Public Couleur_Accord_Majeur As Color = Color.LightSteelBlue
    Public Couleur_Accord_Mineur As Color = Color.Thistle
    Public Couleur_Accord_Marqué As Color = Color.Orange
    Public Couleur_Accord_Sélectionné As Color = Color.Yellow
    Public Couleur_Accord_DéSélectionné As Color = Color.White
    Public Couleur_Notes As Color = Color.SteelBlue

    Public fontMutePiste As New Font("Verdana", 8.25!, FontStyle.Bold)
    Public fontNomduSon As New Font("Verdana", 8.25!, FontStyle.Regular)

    ' Notes jouées au clavier pendant l'écoute d'un accord.
    Public Structure NotesJouéesPiano
        Public Notes As List(Of Integer)
        Public Sub Raz_NotesJouéesPiano()
            Notes = New List(Of Integer)
        End Sub
    End Structure

    ' Cache les fenêtres transparentes (Opacity < 1) avant l'affichage d'une boîte de dialogue.
    Public Sub Cacher_FormTransparents()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.Opacity < 1 AndAlso f.Visible Then f.Hide()
        Next
    End Sub

    <Extension()>
    Public Sub setAllControlsTabstop(ByVal c As Control.ControlCollection, ByVal b As Boolean)
        For Each ctl As Control In c
            ctl.TabStop = b
            setAllControlsTabstop(ctl.Controls, b)
        Next
    End Sub

End Module
