''' <summary>
''' A replay channel's play state (ReplayChannel.ActiveRenderer): the seek requests its decoder
''' thread takes (TakeRequest), the layout of the next frame (TakeLayout: camera, speed, whether it
''' leaves live), and the list of events it plays (PlayClips): while EventsPlaying() is True,
''' AdvanceAtOutPoint moves on from event to event at each out point, repeats, loops, and reports
''' the end (TakeFinished). Events: CurrentEventChanged when
''' another event starts, Loading, RefreshRequested when playing the events ends.
''' </summary>
Friend Class ReplayPlayState

    Public Event CurrentEventChanged As EventHandler
    Public Event Loading As EventHandler
    Public Event RefreshRequested As EventHandler

    Private ReadOnly m_Recorder As ReplayRecorder
    Private ReadOnly m_Channel As ReplayChannel
    Private ReadOnly m_Requests As New Queue(Of SeekRequest)
    Private ReadOnly m_Lock As New LockObject

    Private m_Position As Long
    Private m_Angle As Integer
    Private m_Speed As Single = 1
    Private m_PendingAngle As Integer = -1
    Private m_PendingSpeed As Single
    Private m_LeaveLive As Boolean
    Private m_Paused As Boolean

    Private m_Clips As ChannelInfo() = New ChannelInfo() {}
    Private m_ClipIndex As Integer
    Private m_Repeat As Integer
    Private m_Playing As Boolean
    Private m_Finished As Boolean
    Private m_Music As Boolean
    Private m_ToOutput As Boolean
    Private m_Loading As Boolean

    Private m_Transition As calneRel.TransitionEffect = calneRel.TransitionEffect.Cut
    Private m_TransitionTicks As Long
    Private m_MatchSpeed As Boolean
    Private m_TransitionOffset As Single
    Private m_TransitionScale As Single
    Private m_LastFrameTime As Long

    ''' <summary>
    ''' Whether the event list starts again after its last event.
    ''' </summary>
    Public Property Looping As Boolean

    Public Sub New(ByVal recorder As ReplayRecorder, ByVal channel As ReplayChannel)
        m_Recorder = recorder
        m_Channel = channel
    End Sub

    Public Property LoopEnabled As Boolean
        Get
            Return Looping
        End Get
        Set(value As Boolean)
            Looping = value
        End Set
    End Property

    ''' <summary>
    ''' True while the events are being loaded to play.
    ''' </summary>
    Public ReadOnly Property IsLoading As Boolean
        Get
            Return m_Loading
        End Get
    End Property

    ''' <summary>
    ''' The event playing, or Nothing.
    ''' </summary>
    Public ReadOnly Property CurrentClip As ChannelInfo
        Get
            SyncLock m_Lock
                If m_Playing AndAlso m_ClipIndex < m_Clips.Length Then Return m_Clips(m_ClipIndex)
                Return Nothing
            End SyncLock
        End Get
    End Property

    ''' <summary>
    ''' Asks the decoder thread to read from position on (flushing audio with flushAudio and the
    ''' decoded frames with flushFrames), on camera angle unless that is -1. A seek takes the
    ''' channel out of live once it has read camera 1; the reset of a new channel (ResetToStart,
    ''' nothing read yet) keeps it live.
    ''' </summary>
    Public Sub Seek(ByVal position As Long, ByVal flushAudio As Boolean, ByVal flushFrames As Boolean, ByVal angle As Integer, ByVal speed As Single, ByVal keepLive As Boolean, ByVal force As Boolean)
        SyncLock m_Lock
            m_Position = position
            If angle >= 0 Then m_PendingAngle = angle
            If speed > 0 Then m_PendingSpeed = speed
            If Not keepLive AndAlso m_Channel(0) Then m_LeaveLive = True
            m_Requests.Enqueue(New SeekRequest With {.Position = position, .FlushAudio = flushAudio, .FlushFrames = flushFrames})
        End SyncLock
    End Sub

    ''' <summary>
    ''' The next request, its position already given to the channel's read cursors; Nothing while
    ''' there is none or the state is paused.
    ''' </summary>
    Public Function TakeRequest() As SeekRequest
        SyncLock m_Lock
            If m_Paused OrElse m_Requests.Count = 0 Then Return Nothing
            Dim request As SeekRequest = m_Requests.Dequeue()
            ' Requests that follow at once replace this one: only the last position is read.
            While m_Requests.Count > 0
                Dim later As SeekRequest = m_Requests.Dequeue()
                later.FlushAudio = later.FlushAudio Or request.FlushAudio
                later.FlushFrames = later.FlushFrames Or request.FlushFrames
                request = later
            End While
            m_Channel.SetPositionFloor(request.Position)
            Return request
        End SyncLock
    End Function

    ''' <summary>
    ''' The layout of the next frame read: the camera to change to (Flags, -1 for none), the speed
    ''' of the event playing (Opacity, 0 for none), and Visible once after a seek, which takes the
    ''' channel out of live.
    ''' </summary>
    Public Function TakeLayout() As OverlayLayout
        Dim layout As New OverlayLayout With {.Flags = -1, .OffsetX = -1, .Scale = 1}
        SyncLock m_Lock
            If m_PendingAngle >= 0 Then
                layout.Flags = m_PendingAngle
                m_PendingAngle = -1
            End If
            If m_PendingSpeed > 0 Then
                layout.Opacity = m_PendingSpeed
                m_PendingSpeed = 0
            End If
            If m_LeaveLive Then
                layout.Visible = True
                m_LeaveLive = False
            End If
        End SyncLock
        Return layout
    End Function

    ''' <summary>
    ''' Pauses taking requests (the panel is being rebuilt); ResumeRequests resumes.
    ''' </summary>
    Public Sub Pause()
        m_Paused = True
    End Sub

    Public Sub ResumeRequests()
        m_Paused = False
    End Sub

    ''' <summary>
    ''' Sets the transition between events, its length (ticks) and whether it follows the speed.
    ''' </summary>
    Public Sub SetTransition(ByVal effect As calneRel.TransitionEffect, ByVal duration As Long, ByVal matchSpeed As Boolean)
        m_Transition = effect
        m_TransitionTicks = duration
        m_MatchSpeed = matchSpeed
    End Sub

    ''' <summary>
    ''' Whether the events are playing.
    ''' </summary>
    Public Function EventsPlaying() As Boolean
        Return m_Playing
    End Function

    Public Function IsPlaying() As Boolean
        Return m_Playing
    End Function

    ''' <summary>
    ''' True while the channel shows recorded material in live mode: while events play.
    ''' </summary>
    Public Function ShowsRecordedLive() As Boolean
        Return m_Playing
    End Function

    ''' <summary>
    ''' Whether the music plays instead of the recorded audio.
    ''' </summary>
    Public Function MusicPlaying() As Boolean
        Return m_Music
    End Function

    ''' <summary>
    ''' The gap the transition takes between events at speed, in ticks; none for a cut.
    ''' </summary>
    Public Function TransitionGap(ByVal speed As Single) As Long
        If m_Transition = calneRel.TransitionEffect.Cut OrElse m_TransitionTicks <= 0 Then Return 0
        If m_MatchSpeed AndAlso speed > 0 Then Return CLng(m_TransitionTicks / speed)
        Return m_TransitionTicks
    End Function

    ''' <summary>
    ''' The transition's place and scale for the frame drawn.
    ''' </summary>
    Public Sub SetTransitionFrame(ByVal offset As Single, ByVal scale As Single)
        m_TransitionOffset = offset
        m_TransitionScale = scale
    End Sub

    ''' <summary>
    ''' The time of the frame drawn, where the layout carries no transition.
    ''' </summary>
    Public Sub SetFrameTime(ByVal frameTime As Long)
        m_LastFrameTime = frameTime
    End Sub

    ''' <summary>
    ''' Called by the decoder thread for each frame read while the events play: at the event's out
    ''' point it repeats the event, moves to the next or (after the last) loops or ends.
    ''' </summary>
    Public Sub AdvanceAtOutPoint(ByVal time As Long, ByRef layout As OverlayLayout)
        Dim changed As Boolean
        Dim finished As Boolean
        SyncLock m_Lock
            If Not m_Playing OrElse m_ClipIndex >= m_Clips.Length Then Return
            Dim clip As ChannelInfo = m_Clips(m_ClipIndex)
            If clip.OutPoint = Long.MaxValue OrElse time < clip.OutPoint Then Return
            m_Repeat += 1
            If m_Repeat >= Math.Max(1, clip.RepeatCount) Then
                m_Repeat = 0
                m_ClipIndex += 1
                If m_ClipIndex >= m_Clips.Length AndAlso Looping Then m_ClipIndex = 0
            End If
            If m_ClipIndex < m_Clips.Length Then
                Me.StartClip(m_Clips(m_ClipIndex))
                changed = True
            Else
                m_Playing = False
                m_Finished = True
                finished = True
            End If
        End SyncLock
        If changed Then RaiseEvent CurrentEventChanged(Me, EventArgs.Empty)
        If finished Then
            If m_Music Then Me.StopMusic()
            RaiseEvent RefreshRequested(Me, EventArgs.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Points the channel's read cursors at the event's in point and asks for its camera and speed.
    ''' </summary>
    Private Sub StartClip(ByVal clip As ChannelInfo)
        m_Channel.SetPositionFloor(clip.InPoint)
        m_PendingAngle = clip.StartCamera()
        If clip.HasOwnSpeed() Then m_PendingSpeed = Math.Max(0.01F, clip.SpeedFactor) Else m_PendingSpeed = m_Speed
    End Sub

    ''' <summary>
    ''' Position, camera and speed the channel stopped at.
    ''' </summary>
    Public Sub SetStopPosition(ByVal position As Long, ByVal angle As Integer, ByVal speed As Single)
        SyncLock m_Lock
            m_Position = position
            m_Angle = angle
            m_Speed = speed
        End SyncLock
    End Sub

    ''' <summary>
    ''' True once the events played to their end, until the next reset.
    ''' </summary>
    Public Function TakeFinished() As Boolean
        Dim finished As Boolean = m_Finished
        m_Finished = False
        Return finished
    End Function

    ''' <summary>
    ''' Back to plain scrubbing: the events stop unless playing is set.
    ''' </summary>
    Public Sub Reset(ByVal playing As Boolean)
        SyncLock m_Lock
            If Not playing Then
                If m_Playing AndAlso m_Music Then Me.StopMusic()
                m_Playing = False
                m_Clips = New ChannelInfo() {}
                m_ClipIndex = 0
                m_Repeat = 0
            End If
            m_Finished = False
        End SyncLock
    End Sub

    ''' <summary>
    ''' The audio was flushed: nothing of the frame time before it counts.
    ''' </summary>
    Public Sub AudioFlushed()
        m_LastFrameTime = 0
    End Sub

    ''' <summary>
    ''' The frame just read, with the transition offset it is drawn at.
    ''' </summary>
    Public Sub FrameRead(ByVal frame As LastFrame, ByVal offset As Single)
        If frame IsNot Nothing Then m_LastFrameTime = frame.Time
    End Sub

    Public Sub SetSpeed(ByVal speed As Single)
        m_Speed = speed
    End Sub

    Public Sub SetAngle(ByVal angle As Integer)
        SyncLock m_Lock
            m_Angle = angle
            m_PendingAngle = angle
        End SyncLock
    End Sub

    ''' <summary>
    ''' The number of the event playing, from 0.
    ''' </summary>
    Public Function CurrentClipIndex() As Integer
        Return m_ClipIndex
    End Function

    Public Function ClipCount() As Integer
        Return m_Clips.Length
    End Function

    ''' <summary>
    ''' Time played of the events (ticks at their speed), and their whole length (TotalTicks).
    ''' </summary>
    Public Function ElapsedTicks() As Long
        SyncLock m_Lock
            Dim elapsed As Long = 0
            For index As Integer = 0 To Math.Min(m_ClipIndex, m_Clips.Length) - 1
                elapsed += Me.ClipTicks(m_Clips(index)) + Me.TransitionGap(m_Speed)
            Next
            If m_ClipIndex < m_Clips.Length Then
                Dim clip As ChannelInfo = m_Clips(m_ClipIndex)
                elapsed += CLng(Math.Max(0, m_LastFrameTime - clip.InPoint) / Me.ClipSpeed(clip))
            End If
            Return elapsed
        End SyncLock
    End Function

    Public Function TotalTicks() As Long
        SyncLock m_Lock
            Dim total As Long = 0
            For Each clip As ChannelInfo In m_Clips
                total += Me.ClipTicks(clip) + Me.TransitionGap(m_Speed)
            Next
            If m_Clips.Length > 0 Then total -= Me.TransitionGap(m_Speed)
            Return total
        End SyncLock
    End Function

    Private Function ClipSpeed(ByVal clip As ChannelInfo) As Single
        If clip.HasOwnSpeed() Then Return Math.Max(0.01F, clip.SpeedFactor)
        Return Math.Max(0.01F, m_Speed)
    End Function

    Private Function ClipTicks(ByVal clip As ChannelInfo) As Long
        Return CLng(clip.Length * Math.Max(1, clip.RepeatCount) / Me.ClipSpeed(clip))
    End Function

    ''' <summary>
    ''' Plays the events from the first, starting on camera angle at speed; music plays the
    ''' session's music under them.
    ''' </summary>
    Public Sub PlayClips(ByVal clips As ChannelInfo(), ByVal toOutput As Boolean, ByVal music As Boolean, ByVal angle As Integer, ByVal speed As Single)
        Dim playable As ChannelInfo() = clips.Where(Function(x) x IsNot Nothing AndAlso x.OutPoint <> Long.MaxValue AndAlso x.OutPoint > x.InPoint).ToArray()
        If playable.Length = 0 Then Return
        m_Loading = True
        RaiseEvent Loading(Me, EventArgs.Empty)
        SyncLock m_Lock
            m_Clips = playable
            m_ClipIndex = 0
            m_Repeat = 0
            m_ToOutput = toOutput
            m_Angle = angle
            If speed > 0 Then m_Speed = speed
            m_Finished = False
            m_Requests.Enqueue(New SeekRequest With {.Position = playable(0).InPoint, .FlushAudio = True, .FlushFrames = True})
            m_Position = playable(0).InPoint
            m_Playing = True
            m_PendingAngle = If(playable(0).Camera >= 0 OrElse playable(0).Cameras.Any(Function(x) x), playable(0).StartCamera(), angle)
            If playable(0).HasOwnSpeed() Then m_PendingSpeed = Math.Max(0.01F, playable(0).SpeedFactor) Else m_PendingSpeed = m_Speed
        End SyncLock
        If music Then Me.StartMusic()
        m_Loading = False
        RaiseEvent Loading(Me, EventArgs.Empty)
        RaiseEvent CurrentEventChanged(Me, EventArgs.Empty)
    End Sub

    Public Sub StartMusic()
        m_Music = True
        m_Channel.StartDataRead()
    End Sub

    Public Sub StopMusic()
        m_Music = False
        m_Channel.StopDataRead()
    End Sub

End Class

''' <summary>
''' A seek request: the position, and whether to flush the audio and the decoded frames.
''' </summary>
Friend Class SeekRequest
    Public Position As Long
    Public FlushAudio As Boolean
    Public FlushFrames As Boolean
End Class
