' Small working replacement for the midi-dot-net "Midi" library, written for HyperArp.
' MIDI hardware is a host not rebuilt here: the output device is a stand-in that records what it is sent.
' Clock: callbacks scheduled at a beat time run on a background worker thread. Beat time is
' accumulated per tempo segment (beats = elapsed seconds * BPM / 60), so a BPM change applies
' from the current beat onward.
Imports System.Diagnostics
Imports System.Threading

Namespace Midi

    Public Class Clock
        Private Class Entry
            Public Time As Single
            Public Seq As Long
            Public Callback As Action
        End Class

        Private ReadOnly _lock As New Object()
        Private ReadOnly _queue As New List(Of Entry)()   ' sorted by Time, then Seq
        Private ReadOnly _segment As New Stopwatch()      ' time since the current tempo segment began
        Private _baseBeats As Double                      ' beats reached when the segment began
        Private _bpm As Single
        Private _seq As Long
        Private _running As Boolean
        Private _worker As Thread

        Public Sub New(beatsPerMinute As Single)
            _bpm = beatsPerMinute
        End Sub

        Public Property BeatsPerMinute As Single
            Get
                SyncLock _lock
                    Return _bpm
                End SyncLock
            End Get
            Set(value As Single)
                SyncLock _lock
                    If _running Then
                        _baseBeats = BeatsNow()
                        _segment.Restart()
                    End If
                    _bpm = value
                End SyncLock
            End Set
        End Property

        Public ReadOnly Property IsRunning As Boolean
            Get
                SyncLock _lock
                    Return _running
                End SyncLock
            End Get
        End Property

        Public ReadOnly Property Time As Single
            Get
                SyncLock _lock
                    Return CSng(BeatsNow())
                End SyncLock
            End Get
        End Property

        ' Caller holds _lock.
        Private Function BeatsNow() As Double
            If Not _running Then Return _baseBeats
            Return _baseBeats + _segment.Elapsed.TotalSeconds * _bpm / 60.0
        End Function

        Public Sub Start()
            SyncLock _lock
                If _running Then Return
                _running = True
                _segment.Restart()
                _worker = New Thread(AddressOf Run) With {.IsBackground = True, .Name = "Midi.Clock"}
                _worker.Start()
            End SyncLock
        End Sub

        ' Waits for the worker to end (unless called from a callback on the worker itself).
        Public Sub [Stop]()
            Dim worker As Thread
            SyncLock _lock
                If Not _running Then Return
                _baseBeats = BeatsNow()
                _segment.Reset()
                _running = False
                worker = _worker
                _worker = Nothing
            End SyncLock
            If worker IsNot Nothing AndAlso worker IsNot Thread.CurrentThread Then worker.Join()
        End Sub

        Public Sub Reset()
            SyncLock _lock
                If _running Then Throw New InvalidOperationException("Clock.Reset requires the clock to be stopped.")
                _baseBeats = 0
                _queue.Clear()
            End SyncLock
        End Sub

        Public Sub Schedule(time As Single, callback As Action)
            If callback Is Nothing Then Throw New ArgumentNullException(NameOf(callback))
            SyncLock _lock
                Dim e As New Entry With {.Time = time, .Seq = _seq, .Callback = callback}
                _seq += 1
                Dim i = _queue.Count   ' insert after every entry with Time <= time
                While i > 0 AndAlso _queue(i - 1).Time > time
                    i -= 1
                End While
                _queue.Insert(i, e)
            End SyncLock
        End Sub

        Public Sub ClearSchedule()
            SyncLock _lock
                _queue.Clear()
            End SyncLock
        End Sub

        Private Sub Run()
            Dim me_ = Thread.CurrentThread
            Do
                Dim due As Action = Nothing
                Dim waitMs As Integer = 5
                SyncLock _lock
                    If Not _running OrElse _worker IsNot me_ Then Exit Do
                    Dim now = BeatsNow()
                    If _queue.Count > 0 Then
                        If _queue(0).Time <= now Then
                            due = _queue(0).Callback
                            _queue.RemoveAt(0)
                        ElseIf _bpm > 0 Then
                            waitMs = CInt(Math.Min(5.0, Math.Max(1.0, (_queue(0).Time - now) * 60000.0 / _bpm)))
                        End If
                    End If
                End SyncLock
                If due IsNot Nothing Then
                    Try
                        due()
                    Catch ex As Exception
                        Console.Error.WriteLine("Midi.Clock callback failed: " & ex.ToString())
                    End Try
                Else
                    Thread.Sleep(waitMs)
                End If
            Loop
        End Sub
    End Class

End Namespace
