' Tests the Harmonie module's chord tables and its note and name helpers. Maj_TableGlobalAcc on a
' Form1, given a major key and its relative minor, fills the module's shared TableGlobalAcc. The
' tests read that table directly, sometimes after the form is disposed. Other tests call
' Harmonie's functions with no form at all.
Imports HyperArp.Harmonie

' La théorie musicale : tables d'accords remplies par Form1 à travers le module Harmonie, notes et noms.
Public Class TheorieTests

    Private Shared Function Ligne(ByVal Taille As Integer, ByVal Rangée As Integer) As String
        ' Joins the seven degrees (k = 0 to 6) of one row with "-". Size 0 holds triads and size 1
        ' holds sevenths, so (1, 0, 4) is "G 7" in C.
        Return String.Join("-", Enumerable.Range(0, 7).Select(Function(k) TableGlobalAcc(Taille, Rangée, k)))
    End Function

    <Fact>
    Public Sub DoMajeurDonneSesTriadesEtSeptièmesEtLesMineursDeLa()
        Using f As New HyperArp.Form1()
            f.Maj_TableGlobalAcc("C", "A")
        End Using
        ' These asserts run after End Using, so the table outlives the form because it lives in
        ' the module.
        Assert.Equal("C-D m-E m-F-G-A m-B mb5", Ligne(0, 0))
        ' Row 1 is A harmonic minor (G#) and row 2 is A melodic minor (F# and G#).
        Assert.Equal("A m-B mb5-C 5#-D m-E-F-G# mb5", Ligne(0, 1))
        Assert.Equal("A m-B m-C 5#-D-E-F# mb5-G# mb5", Ligne(0, 2))
        Assert.Equal("G 7", TableGlobalAcc(1, 0, 4))
        Assert.Equal("D m7", TableGlobalAcc(1, 0, 1))
    End Sub

    <Fact>
    Public Sub TonalitésDiéséeEtBémoliséeGardentLeurOrthographe()
        Using f As New HyperArp.Form1()
            f.Maj_TableGlobalAcc("E", "C#")
            Assert.Equal("E-F# m-G# m-A-B-C# m-D# mb5", Ligne(0, 0))
            f.Maj_TableGlobalAcc("F", "D")
            Assert.Equal("F-G m-A m-Bb-C-D m-E mb5", Ligne(0, 0))
        End Using
    End Sub

    ' Degré de la relative mineure d'un degré majeur (IV et V deviennent VI et VII) ; clef d'une
    ' tonalité : en bémols pour F, Bb, Eb, Ab et leurs relatives mineures.
    <Fact>
    Public Sub DegréMineurEtClefDesTonalités()
        Using f As New HyperArp.Form1()
            ' Degree d maps to (d + 2) mod 7, so 0 becomes 2 and 5 becomes 0.
            Assert.Equal({2, 3, 4, 5, 6, 0, 1}, Enumerable.Range(0, 7).Select(Function(d) f.Det_DegréMinMaj(d)).ToArray())
            Assert.Equal("#", f.TonalitéDsClef2("E Maj"))
            Assert.Equal("b", f.TonalitéDsClef2("Bb Maj"))
            Assert.Equal("b", f.TonalitéDsClef2("G MinH"))
            Assert.Equal("b", f.TonalitéDsClef("Eb Maj"))
        End Using
    End Sub

    <Fact>
    Public Sub NotesDesAccords()
        Assert.Equal("c-e-g", Det_NotesAccord("C"))
        Assert.Equal("a-c-e", Det_NotesAccord("A m"))
        Assert.Equal("g-b-d-f", Det_NotesAccord("G 7"))
        Assert.Equal("d-f-a-c", Det_NotesAccord("D m7"))
        ' Empty and unknown names give an empty string rather than an error.
        Assert.Equal("", Det_NotesAccord(""))
        Assert.Equal("", Det_NotesAccord("X zz"))
    End Sub

    <Fact>
    Public Sub NomsTraduitsAnglaisLatinEtRetour()
        Assert.Equal("Do", TradAcc_AnglLat("C"))
        Assert.Equal("Fa# m", TradAcc_AnglLat("F# m"))
        Assert.Equal("C", TradAcc_LatAngl("Do"))
        Assert.Equal("F# m", TradAcc_LatAngl("Fa# m"))
        Assert.Equal("", TradAcc_AnglLat(""))
    End Sub

End Class
