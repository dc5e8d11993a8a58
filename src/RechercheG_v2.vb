' Recherche des gammes qui contiennent toutes les notes d'une liste d'accords.
Public Class RechercheG_v2

    ' Toniques dans l'ordre des demi-tons ; les gammes trouvées sont nommées "tonique type".
    Private ReadOnly Toniques() As String = {"C", "C#", "D", "D#", "E", "F", "F#", "G", "G#", "A", "A#", "B"}

    ''' <summary>
    ''' Intervalles (en demi-tons depuis la tonique) des types de gammes que Gammes peut citer.
    ''' </summary>
    Private Function Intervalles(ByVal TypeGamme As String) As Integer()
        Select Case TypeGamme
            Case "Maj" : Return {0, 2, 4, 5, 7, 9, 11}
            Case "MinH" : Return {0, 2, 3, 5, 7, 8, 11}
            Case "MinM" : Return {0, 2, 3, 5, 7, 9, 11}
            Case "PentaMin" : Return {0, 3, 5, 7, 10}
            Case "Blues" : Return {0, 3, 5, 6, 7, 10}
            Case "Blues2" : Return {0, 2, 3, 4, 7, 9}
            Case "Hongrois1" : Return {0, 2, 3, 6, 7, 8, 11}
            Case "Hongrois2" : Return {0, 3, 4, 6, 7, 9, 10}
            Case "Oriental" : Return {0, 1, 4, 5, 6, 9, 10}
            Case "Arabe" : Return {0, 1, 4, 5, 7, 8, 11}
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Classe de hauteur (0 = c … 11 = b) d'un nom de note comme "c", "f#", "bb" ; -1 si inconnu.
    ''' </summary>
    Private Function ClasseNote(ByVal Note As String) As Integer
        Dim N As String = LCase(Trim(Note))
        Dim p As Integer
        Dim i As Integer

        If N = "" Then Return -1
        p = "c d ef g a b".IndexOf(N.Substring(0, 1))
        If p < 0 Or N.Substring(0, 1) = " " Then Return -1
        For i = 1 To N.Length - 1
            Select Case N.Substring(i, 1)
                Case "#" : p += 1
                Case "b" : p -= 1
            End Select
        Next
        Return (p + 12) Mod 12
    End Function

    ''' <summary>
    ''' Accords : accords séparés par "-" (ex. "C-D m-G 7") ; Gammes : types de gammes séparés par
    ''' des espaces (ex. "Maj MinH MinM"). Rend, séparées par "-", les gammes (ex. "C Maj-A MinH")
    ''' dont les notes contiennent toutes les notes des accords, type par type puis tonique par
    ''' tonique.
    ''' </summary>
    Public Function ApparteanceG(ByVal Accords As String, ByVal Gammes As String) As String
        Dim Notes As New List(Of Integer)
        Dim Résultat As New List(Of String)
        Dim Acc As String
        Dim p, r As Integer
        Dim Interv() As Integer
        Dim Contient As Boolean

        For Each Acc In Split(Trim(Accords), "-")
            If Trim(Acc) = "" Then Continue For
            If Langue = "fr" Then Acc = TradAcc_LatAngl(Trim(Acc))
            For Each N As String In Split(Det_NotesAccord(Trim(Acc)), "-")
                p = ClasseNote(N)
                If p <> -1 And Not Notes.Contains(p) Then Notes.Add(p)
            Next
        Next

        For Each TypeGamme As String In Split(Trim(Gammes), " ")
            Interv = Intervalles(Trim(TypeGamme))
            If Interv Is Nothing Then Continue For
            For r = 0 To 11
                Contient = True
                For Each p In Notes
                    If Array.IndexOf(Interv, (p - r + 12) Mod 12) = -1 Then
                        Contient = False
                        Exit For
                    End If
                Next
                If Contient Then Résultat.Add(Toniques(r) & " " & Trim(TypeGamme))
            Next
        Next

        Return String.Join("-", Résultat)
    End Function

End Class
