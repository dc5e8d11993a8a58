Imports System.Collections.Generic
Imports System.Diagnostics
Imports Midi
Imports System.ServiceProcess
Imports System.IO.Ports

Partial Public Class Form1
    Inherits Form

    ' --------------- Variables privées pour ce bloc -------------


#Region "       Declaration des variables"
    ' True si un accord est en train d'être joué dans le bloc accord

    '---- Label Accord Figure du Bloc accord --- Traitement des labels de l'accord Figure ---
#Region "          label Accord Figure "

    Private Sub TabTons_MouseUp(sender As Object, e As MouseEventArgs)

        ' Si on relache le bouton de la souris, cela coupe le son

        Dim s As Label = sender
        Dim i As Integer = Val(s.Tag)
        ' Sound is stopped only if a chord was marked as played. The flag is then cleared so a
        ' later release does not stop it again.
        If AccordAEtéJoué Then
            CouperJouerAccord2()
            AccordAEtéJoué = False
        Else
        End If

        ' This reset runs on every release, even when no chord was playing.
        RAZ_AffNoteAcc()

    End Sub

    '----- CLIC sur un accord dans le bloc Accord Figure ---

    Public Sub Maj_Sélection(ByVal Index As Integer)
        'trace des carrés sur les case du triangle du bloc accord  

        Select Case Index
            ' Labels form three rows of seven, so i, i+7 and i+14 share a column. The whole column
            ' is cleared before the clicked label is coloured, which leaves only one label
            ' selected per column.
            Case 0, 7, 14
                TabTons(0).BackColor = Couleur_Accord_DéSélectionné
                TabTons(7).BackColor = Couleur_Accord_DéSélectionné
                TabTons(14).BackColor = Couleur_Accord_DéSélectionné
            Case 1, 8, 15
                TabTons(1).BackColor = Couleur_Accord_DéSélectionné
                TabTons(8).BackColor = Couleur_Accord_DéSélectionné
                TabTons(15).BackColor = Couleur_Accord_DéSélectionné
            Case 2, 9, 16
                TabTons(2).BackColor = Couleur_Accord_DéSélectionné
                TabTons(9).BackColor = Couleur_Accord_DéSélectionné
                TabTons(16).BackColor = Couleur_Accord_DéSélectionné
            Case 3, 10, 17
                TabTons(3).BackColor = Couleur_Accord_DéSélectionné
                TabTons(10).BackColor = Couleur_Accord_DéSélectionné
                TabTons(17).BackColor = Couleur_Accord_DéSélectionné
            Case 4, 11, 18
                TabTons(4).BackColor = Couleur_Accord_DéSélectionné
                TabTons(11).BackColor = Couleur_Accord_DéSélectionné
                TabTons(18).BackColor = Couleur_Accord_DéSélectionné
            Case 5, 12, 19
                TabTons(5).BackColor = Couleur_Accord_DéSélectionné
                TabTons(12).BackColor = Couleur_Accord_DéSélectionné
                TabTons(19).BackColor = Couleur_Accord_DéSélectionné
            Case 6, 13, 20
                TabTons(6).BackColor = Couleur_Accord_DéSélectionné
                TabTons(13).BackColor = Couleur_Accord_DéSélectionné
                TabTons(20).BackColor = Couleur_Accord_DéSélectionné
        End Select
        TabTons(Index).BackColor = Couleur_Accord_Sélectionné

    End Sub



#End Region

#End Region

    '               Calculer position du degré pour l'accord en cours
#Region "       Fonctions Calc-CadDegrés"
    ''' <summary>
    ''' Any mode or degree that is not matched falls to the end and returns 0, the same value as
    ''' "VI", so a 0 result does not prove a match.
    ''' </summary>
    Public Function Calc_CadDegrés(ByVal degré As String) As Integer

        Select Case (Cad_OrigineAccord)
            Case Harmonie.Modes.Majeur, Harmonie.Modes.Cadence_Majeure
                Return Det_IndexDegré(Trim(degré))
            Case Harmonie.Modes.MineurH, Harmonie.Modes.Cadence_Mineure
                Return Det_IndexDegréMin(Trim(degré))
            ' Only III, IV, V and VI are mapped here; for example "V" gives 4.
            Case Harmonie.Modes.Cadence_Mixte
                'Dans tous les cas, prend en compte les possibilités du mode original
                Select Case (Trim(degré))
                    Case "VI"
                        Return 0
                    Case "V"
                        Return 4
                    Case "IV"
                        Return 3
                    Case "III"
                        Return 2
                End Select
        End Select
    End Function
#End Region


    ''' <summary>
    '  Retourne la valeur d'un Renversement pour l'accord en cours 
    ''' </summary>
    Public Function Det_ValeurRenv(ByVal i As Integer, ByVal j As Integer) As String
        Dim val As String
        val = ""
        ' RenvChoisi 0 to 4 maps in order to the five inversion menu items; any other value
        ' returns an empty string.
        Select Case (Harmonie.TableCoursAcc(i, j).RenvChoisi)
            Case 0
                val = Renversement1.Text
            Case 1
                val = Renversement2.Text
            Case 2
                val = Renversement3.Text
            Case 3
                val = Renversement4.Text
            Case 4
                val = Renversement5.Text
        End Select
        Return val
    End Function
    ''' <summary>
    ''' Retourne l'octave pour une cellule de la table des cours (A partir d'un Integer)
    ''' </summary>
    Public Function Det_ValeurOct(ByVal i As Integer, ByVal j As Integer) As String
        Dim val As String
        val = ""
        ' The order runs downward: 0 is the +1 octave item and 3 is the -2 item. Any other value
        ' returns an empty string.
        Select Case (Harmonie.TableCoursAcc(i, j).OctaveChoisie)
            Case 0
                val = OctavePlus1.Text
            Case 1
                val = Octave0.Text
            Case 2
                val = OctaveMoins1.Text
            Case 3
                val = OctaveMoins2.Text
        End Select
        Return val
    End Function


    ''' <summary>
    '  Pour un accord en cours, met à jour le menu Octave  
    ''' </summary>
    Public Sub Maj_Octave(ByVal ind As Integer)

        ' A partir de l'index nous donnant la ligne de l'accord et la colonne de la note
        Dim IndexDegré As Integer

        ' mettre da colonne correspondant à un ton et l'index accord au Degré
        IndexDegré = Det_IndexDegré2(ind)
        ' Donne le premier index de la table des cours correspondant à la ligne concernée pour l'accord sélectionné
        Dim Indexligne As Integer

        ' Donne le premier index de la table des cours 

        Indexligne = Det_LigneTableGlobale(ind)
        ' Exactly one octave item is checked, so the menu mirrors the stored choice. A value
        ' outside 0..3 leaves the previous check marks untouched.
        Select Case (Harmonie.TableCoursAcc(Indexligne, IndexDegré).OctaveChoisie)
            Case 0
                OctavePlus1.Checked = True
                Octave0.Checked = False
                OctaveMoins1.Checked = False
                OctaveMoins2.Checked = False
            Case 1
                OctavePlus1.Checked = False
                Octave0.Checked = True
                OctaveMoins1.Checked = False
                OctaveMoins2.Checked = False
            Case 2
                OctavePlus1.Checked = False
                Octave0.Checked = False
                OctaveMoins1.Checked = True
                OctaveMoins2.Checked = False
            Case 3
                OctavePlus1.Checked = False
                Octave0.Checked = False
                OctaveMoins1.Checked = False
                OctaveMoins2.Checked = True
        End Select
    End Sub

#Region "       Propriétés de classe"

    ' Liste des positions sur l'écran des tons pour les accords 1 à 7 (Créée par série de 3 puis par mode) 

    ' Index d'un accord de la figure, ceci avec le renversement ou l'octave donne le ton cadence


#End Region

End Class
