' Small working replacement for the midi-dot-net "Midi" library, written for HyperArp.
' MIDI hardware is a host not rebuilt here: the output device is a stand-in that records what it is sent.
' Enums and the exception type. CType(n, Pitch / Instrument / Control) works for any Integer
' even without a named member, so only a few names are declared.
Namespace Midi

    Public Enum Channel
        Channel1 = 0 : Channel2 = 1 : Channel3 = 2 : Channel4 = 3
        Channel5 = 4 : Channel6 = 5 : Channel7 = 6 : Channel8 = 7
        Channel9 = 8 : Channel10 = 9 : Channel11 = 10 : Channel12 = 11
        Channel13 = 12 : Channel14 = 13 : Channel15 = 14 : Channel16 = 15
    End Enum

    Public Enum Pitch
        CNeg1 = 0
        C4 = 60
        A4 = 69
        Max = 127
    End Enum

    Public Enum Control
        ModulationWheel = 1
        Volume = 7
        Pan = 10
        Expression = 11
        SustainPedal = 64
    End Enum

    Public Enum Instrument
        AcousticGrandPiano = 0
        BrightAcousticPiano = 1
        ElectricGrandPiano = 2
        AcousticGuitarNylon = 24
        AcousticBass = 32
        Violin = 40
        Gunshot = 127
    End Enum

    Public Class DeviceException
        Inherits System.Exception
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

End Namespace
