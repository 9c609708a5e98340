''' <summary>
''' A replay channel's audio player: its Stream on the program's audio output, named after its
''' input. WriteFlags is what the channel passes with every write.
''' </summary>
Friend Class ReplayAudioPlayer
    Inherits AudioConfig
    Implements IDisposable

    Private ReadOnly m_Output As AudioOutput
    Public ReadOnly Name As String
    Public ReadOnly Stream As ReplayAudioStream
    Public ReadOnly WriteFlags As Integer
    ''' <summary>
    ''' Where the player's audio goes (volume, mute, buses).
    ''' </summary>
    Public ReadOnly Output As New AudioOutputSettings()

    Public Sub New(ByVal output As AudioOutput, ByVal name As String, ByVal latencyMilliseconds As Integer)
        m_Output = output
        Me.Name = name
        Stream = New ReplayAudioStream With {.LatencyMilliseconds = latencyMilliseconds}
        If m_Output IsNot Nothing Then m_Output.Add(Me)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If m_Output IsNot Nothing Then m_Output.Remove(Me)
        Stream.Flush()
    End Sub

End Class

''' <summary>
''' A queue of audio blocks played out in real time while not paused: what the output has played
''' (at the stream's format and speed) leaves the queue. QueuedBlocks is the number of blocks still
''' queued, LatencyMilliseconds the latency the player was made with, SetFormat sets the format.
''' </summary>
Friend Class ReplayAudioStream
    Inherits AudioStream

    Private ReadOnly m_Queue As New Queue(Of Byte())
    Private ReadOnly m_Clock As New Stopwatch()
    Private m_BytesPerSecond As Double = 48000 * 4
    Private m_Played As Double

    Public LatencyMilliseconds As Integer
    ''' <summary>
    ''' Set to start playing as soon as a block is written; the replay channels start it themselves.
    ''' </summary>
    Public AutoPlay As Boolean = True
    ''' <summary>
    ''' While set, audio written at any speed but normal is written as silence.
    ''' </summary>
    Public MuteSlowMotion As Boolean

    Public Sub SetFormat(ByVal format As AudioFormat)
        If format IsNot Nothing Then m_BytesPerSecond = format.SampleRate * format.BlockAlign
    End Sub

    Public Sub Write(ByVal data As Byte(), ByVal player As ReplayAudioPlayer, ByVal flags As Integer)
        If data Is Nothing Then Return
        If MuteSlowMotion AndAlso Speed <> 1 Then data = New Byte(data.Length - 1) {}
        SyncLock m_Queue
            Me.Drain()
            m_Queue.Enqueue(data)
            ' The output's buffer holds the player's latency (at least 200 ms); older audio that
            ' did not get played is dropped, as a device's ring buffer overwrites it.
            Dim limit As Double = Math.Max(200, LatencyMilliseconds) / 1000.0 * m_BytesPerSecond
            Dim queued As Long = m_Queue.Sum(Function(x) CLng(x.Length))
            While m_Queue.Count > 1 AndAlso queued > limit
                queued -= m_Queue.Dequeue().Length
            End While
        End SyncLock
        If AutoPlay AndAlso Paused Then Me.Play()
    End Sub

    Public ReadOnly Property QueuedBlocks As Integer
        Get
            SyncLock m_Queue
                Me.Drain()
                Return m_Queue.Count
            End SyncLock
        End Get
    End Property

    Public Sub Play()
        SyncLock m_Queue
            If Paused Then
                Paused = False
                m_Clock.Restart()
            End If
        End SyncLock
    End Sub

    Friend Overrides Sub Pause()
        SyncLock m_Queue
            Me.Drain()
            MyBase.Pause()
            m_Clock.Reset()
        End SyncLock
    End Sub

    Public Sub Flush()
        SyncLock m_Queue
            m_Queue.Clear()
            m_Played = 0
            m_Clock.Reset()
            If Not Paused Then m_Clock.Start()
        End SyncLock
    End Sub

    ''' <summary>
    ''' Takes off the queue what the output has played since the last call.
    ''' </summary>
    Private Sub Drain()
        If Paused Then Return
        m_Played += m_Clock.Elapsed.TotalSeconds * m_BytesPerSecond * Math.Max(0.01, Speed)
        m_Clock.Restart()
        While m_Queue.Count > 0 AndAlso m_Played >= m_Queue.Peek().Length
            m_Played -= m_Queue.Dequeue().Length
        End While
        If m_Queue.Count = 0 Then m_Played = 0
    End Sub

End Class

''' <summary>
''' The program's audio output (AppState.ProgramSound.AudioOutput): the players playing to it.
''' </summary>
Friend Class AudioOutput

    Private ReadOnly m_Players As New List(Of ReplayAudioPlayer)

    Public Sub Add(ByVal player As ReplayAudioPlayer)
        SyncLock m_Players
            m_Players.Add(player)
        End SyncLock
    End Sub

    Public Sub Remove(ByVal player As ReplayAudioPlayer)
        SyncLock m_Players
            m_Players.Remove(player)
        End SyncLock
    End Sub

    Public ReadOnly Property Players As ReplayAudioPlayer()
        Get
            SyncLock m_Players
                Return m_Players.ToArray()
            End SyncLock
        End Get
    End Property

End Class

''' <summary>
''' A player's output settings.
''' </summary>
Friend Class AudioOutputSettings
    Public Volume As Single = 1
    Public Muted As Boolean
    Public Buses As String = "M"
End Class

''' <summary>
''' The settings of one output taken when made, written into another by Bind (the replay channels
''' swap their outputs with two bindings).
''' </summary>
Friend Class OutputBinding

    Private ReadOnly m_Volume As Single
    Private ReadOnly m_Muted As Boolean
    Private ReadOnly m_Buses As String

    Public Sub New(ByVal source As AudioOutputSettings)
        m_Volume = source.Volume
        m_Muted = source.Muted
        m_Buses = source.Buses
    End Sub

    Public Sub Bind(ByVal target As AudioOutputSettings)
        target.Volume = m_Volume
        target.Muted = m_Muted
        target.Buses = m_Buses
    End Sub

End Class
