' Petites structures de données de la fenêtre principale.

' Une cellule de Grid2 sauvegardée pour Annuler / Copier.
Public Class TamponCopie
    Public Nb_Items As Integer
    Public Actif As Boolean
    Public Mesure_Effacer As Integer
    Public Décalage As Integer
    Public m As Integer
    Public t As Integer
    Public ct As Integer
    Public Accord As String
    Public Gamme As String
    Public Mode As String
    Public Tonalité As String
    Public Marqueur As String
    Public Degré As String
    Public Détails As String
End Class

Public Structure TamponInfoGrid1
    Public Enum TGrilleCours
        Grid1
        Grid4
    End Enum
    Public Grille As TGrilleCours
End Structure

Public Enum GridCours
    Grid2
    Grid3
End Enum

Public Class StandLigne
    Public Position As String
End Class

Public Class CaractNote
    Public NoteTessiture As String = ""
    Public NoteAccord As String = ""
End Class

' Valeurs MIDI d'une note dans les octaves 0 à 10.
Public Class NoteOctaves
    Public Toctave(10) As Integer
End Class

Public Class ClipAcc
End Class

Public Class PosCur
End Class

Public Class Transit
End Class

Public Class Ty_Extension
End Class

Public Class ENR
End Class

' Accord de Grid2 déplacé par AccInsérer / AccConcentrer.
Public Class Accgrid2
    Public Accord As String
    Public Gamme As String
    Public Magneto As Integer
    Public Marqueur As String
    Public PosOld As Integer
    Public Répet As Integer
End Class

' Balayage des colonnes de Grid2 par T_Maj_AutoV.
Public Class TContexte
    Public Colcours As Integer
    Public ColDeb As Integer
    Public Colfin As Integer
    Public CouleurPréced As Color
End Class

' Lecture des accords pendant le jeu : NumAcc(i) = colonne de Grid2 du i-ème accord joué.
Public Class NumAccords
    Public NumAcc As New List(Of String)
    Public PointeurLect As Integer
End Class

Public Class Arrangement
    Public NumAccords As New NumAccords
End Class

' Bouton du motif d'un bloc.
Public Class BoutPerso
    Inherits Button
End Class
