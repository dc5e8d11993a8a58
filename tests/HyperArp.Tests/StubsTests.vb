Imports System.IO

' Les remplacements de stubs/ tels que le programme les utilise.
Public Class StubsTests

    <Fact>
    Public Sub GrilleGardeTexteEtSélection()
        Dim g As New FlexCell.Grid()
        g.Rows = 13
        g.Cols = 61
        g.Cell(2, 5).Text = "G 7"
        g.Cols = 62
        Assert.Equal("G 7", g.Cell(2, 5).Text)
        Assert.Equal("", g.Cell(2, 6).Text)
        g.Cell(2, 7).SetFocus()
        Assert.Equal(7, g.Selection.FirstCol)
        Assert.Equal(7, g.ActiveCell.Col)
        g.Range(2, 5, 2, 7).ClearText()
        Assert.Equal("", g.Cell(2, 5).Text)
    End Sub

    <Fact>
    Public Sub SortieMidiEnregistreNoteOn()
        Dim journal As String = Path.GetTempFileName()
        Environment.SetEnvironmentVariable("MIDI_STUB_LOG", journal)
        Try
            Dim sortie As Midi.OutputDevice = Midi.OutputDevice.InstalledDevices(0)
            sortie.Open()
            sortie.SendNoteOn(CType(2, Midi.Channel), CType(64, Midi.Pitch), 90)
            sortie.Close()
            Assert.Contains(File.ReadAllLines(journal), Function(l) l.StartsWith("NoteOn ch=2 pitch=64 vel=90"))
        Finally
            Environment.SetEnvironmentVariable("MIDI_STUB_LOG", Nothing)
        End Try
    End Sub

End Class
