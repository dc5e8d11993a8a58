' Small working replacement for the midi-dot-net "Midi" library, written for HyperArp.
' MIDI hardware is a host not rebuilt here: the output device is a stand-in that records what it is sent.
' Each message becomes one line, e.g. "NoteOn ch=0 pitch=60 vel=100 t=12", appended to the file
' named by MIDI_STUB_LOG (flushed per line) or written to Console.Out when that variable is unset.
Imports System.Collections.ObjectModel
Imports System.Diagnostics
Imports System.IO

Namespace Midi

    ''' <summary>
    ''' InstalledDevices returns one fixed device, built on first use, in this stub, unlike the
    ''' library, which lists the MIDI output ports installed on the system.
    ''' </summary>
    Public Class OutputDevice
        Private Shared ReadOnly DevicesLock As New Object()
        Private Shared _installed As ReadOnlyCollection(Of OutputDevice)
        Private Shared ReadOnly WriteLock As New Object()

        Private ReadOnly _name As String
        Private _isOpen As Boolean
        Private _watch As Stopwatch   ' started on the first Open, never reset

        Private Sub New(name As String)
            _name = name
        End Sub

        Public Shared ReadOnly Property InstalledDevices As ReadOnlyCollection(Of OutputDevice)
            Get
                SyncLock DevicesLock
                    If _installed Is Nothing Then
                        _installed = New ReadOnlyCollection(Of OutputDevice)(
                            New List(Of OutputDevice) From {New OutputDevice("HyperArp MIDI stand-in (log)")})
                    End If
                    Return _installed
                End SyncLock
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return _name
            End Get
        End Property

        Public ReadOnly Property IsOpen As Boolean
            Get
                Return _isOpen
            End Get
        End Property

        Public Sub Open()
            SyncLock Me
                If _isOpen Then Throw New DeviceException("Device """ & _name & """ is already open.")
                If _watch Is Nothing Then _watch = Stopwatch.StartNew()
                _isOpen = True
            End SyncLock
        End Sub

        Public Sub Close()
            SyncLock Me
                If Not _isOpen Then Throw New DeviceException("Device """ & _name & """ is not open.")
                _isOpen = False
            End SyncLock
        End Sub

        Public Sub SendNoteOn(channel As Channel, pitch As Pitch, velocity As Integer)
            Record("NoteOn ch=" & CInt(channel) & " pitch=" & CInt(pitch) & " vel=" & velocity)
        End Sub

        Public Sub SendNoteOff(channel As Channel, pitch As Pitch, velocity As Integer)
            Record("NoteOff ch=" & CInt(channel) & " pitch=" & CInt(pitch) & " vel=" & velocity)
        End Sub

        Public Sub SendControlChange(channel As Channel, control As Control, value As Integer)
            Record("ControlChange ch=" & CInt(channel) & " ctl=" & CInt(control) & " val=" & value)
        End Sub

        Public Sub SendPitchBend(channel As Channel, value As Integer)
            Record("PitchBend ch=" & CInt(channel) & " val=" & value)
        End Sub

        Public Sub SendProgramChange(channel As Channel, instrument As Instrument)
            Record("ProgramChange ch=" & CInt(channel) & " prg=" & CInt(instrument))
        End Sub

        Public Sub SilenceAllNotes()
            Record("SilenceAllNotes")
        End Sub

        ''' <summary>
        ''' Nothing reaches a MIDI port in this stub, unlike the library, which sends each message
        ''' to the opened output device; here a message only becomes a text line stamped with the
        ''' milliseconds since the first Open.
        ''' </summary>
        Private Sub Record(text As String)
            If Not _isOpen Then Throw New DeviceException("Device """ & _name & """ is not open.")
            Dim line = text & " t=" & _watch.ElapsedMilliseconds
            Dim path = Environment.GetEnvironmentVariable("MIDI_STUB_LOG")
            SyncLock WriteLock
                If String.IsNullOrEmpty(path) Then
                    Console.Out.WriteLine(line)
                    Console.Out.Flush()
                Else
                    File.AppendAllText(path, line & Environment.NewLine)
                End If
            End SyncLock
        End Sub
    End Class

    Public Class InputDevice
        Private Shared ReadOnly None As New ReadOnlyCollection(Of InputDevice)(New List(Of InputDevice)())
        Private ReadOnly _name As String
        Private _isOpen As Boolean

        Private Sub New(name As String)
            _name = name
        End Sub

        ' There is no input hardware: the list is always empty.
        Public Shared ReadOnly Property InstalledDevices As ReadOnlyCollection(Of InputDevice)
            Get
                Return None
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return _name
            End Get
        End Property

        Public ReadOnly Property IsOpen As Boolean
            Get
                Return _isOpen
            End Get
        End Property

        Public Sub Open()
            If _isOpen Then Throw New DeviceException("Device """ & _name & """ is already open.")
            _isOpen = True
        End Sub

        Public Sub Close()
            If Not _isOpen Then Throw New DeviceException("Device """ & _name & """ is not open.")
            _isOpen = False
        End Sub
    End Class

End Namespace
