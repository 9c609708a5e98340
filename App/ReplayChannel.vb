' Plays back recorded multi-camera replay material for one output channel. A decoder pass reads
' video frames and audio blocks from per-camera segment readers, queues frames with their overlay
' layouts in a DecodedFrameQueue, and feeds audio to a replay audio player; the render side calls
' TryAdvanceFrame and RenderFrame to draw the next frame into an output texture. Seeks, pauses,
' speed and angle changes go through a ReplayPlayState, which hands seek requests and layouts to
' the decoder pass and reports clip changes back. Channels can be linked so that one follows
' another's decoder texture and angles. The class also keeps the clip selection for an event list,
' edits in and out points, creates pending clips with pre-roll and post-roll, and builds the
' timecode and clip texts it reports through EventRaised.
Imports System.Threading

''' <summary>
''' Plays back recorded replay material for one output channel
''' </summary>
''' <remarks></remarks>
Friend Class ReplayChannel
    Inherits DisposableBase

    Const MaxDecodeCacheVideoFrames As Integer = 5

    ''' <summary>
    ''' Runs DecoderThread; exceptions it reports are logged by VideoThread_ThreadException.
    ''' </summary>
    Private WithEvents m_VideoThread As LoopingWorker
    ''' <summary>
    ''' Nine slots indexed by camera. CreateReaders fills slots 0 to cameraCount - 1 and leaves the
    ''' rest Nothing, so every loop over these arrays checks for Nothing.
    ''' </summary>
    Private _videoReaders(8) As SegmentReader
    Private _audioReaders(8) As SegmentReader
    ''' <summary>
    ''' Both sync readers start on camera 0. EnableSync points them at another camera and audio
    ''' source, and BuildAudioFrame uses them in place of the secondary angle while _syncEnabled is
    ''' set.
    ''' </summary>
    Private _syncVideoReader As SegmentReader
    Private _syncAudioReader As SegmentReader
    ''' <summary>
    ''' Read direction for BuildAudioFrame, also passed to the decoder with each queued frame.
    ''' </summary>
    Private _reverse As Boolean
    Private _recorder As ReplayRecorder
    Private _cameraCount As Integer
    Private _session As RecordingSession
    ''' <summary>
    ''' Read positions in ticks for the next frame and audio block. BuildAudioFrame clamps them to
    ''' the oldest segment and AdvancePositions moves them after each frame.
    ''' </summary>
    Private _videoPosition As Long
    Private _audioPosition As Long
    ''' <summary>
    ''' A clip opened by CreateClip with an open out point. It stays pending until FinishPendingClip
    ''' closes it or CancelPendingClip removes it, and while it is pending CreateClip reuses it
    ''' instead of adding another.
    ''' </summary>
    Private _pendingClip As ChannelInfo
    Private _pendingAtEnd As Boolean
    Private _pendingIndex As Integer
    Private _syncVideoPosition As Long = 0
    Private _syncAudioPosition As Long = 0
    Private _syncEnabled As Boolean = False
    Private _syncAngle As Integer = 0
    ''' <summary>
    ''' Frames skipped per decode step, kept in 1 to 30. SetFramesPerStep and SetSpeed together keep
    ''' it above 1 only while the speed is 1.
    ''' </summary>
    Private _framesPerStep As Integer = 1
    Private _activeStreamIndex As Integer = 0
    ''' <summary>
    ''' Shared between the decoder pass, which enqueues frames, and TryAdvanceFrame, which shows
    ''' them.
    ''' </summary>
    Private _decoder As DecodedFrameQueue
    ''' <summary>
    ''' Ratio of host output frame time to recorded frame time, set in CreateDecoder; the decoder
    ''' rate is always _speed times this factor.
    ''' </summary>
    Private _rateFactor As Single
    Private WithEvents m_RenderState As ReplayPlayState
    ''' <summary>
    ''' Set to 4, 8 or 12 by CreateDecoder and read by CreatePlayer for the audio buffer length,
    ''' which is why the constructor creates the decoder first.
    ''' </summary>
    Private _bufferFrames As Integer

    Private _speed As Double = 1
    Private _position As Long = 0
    Private _startPosition As Long = 0
    Private _displayPosition As Long = 0
    Private _timecodeText As String = ""
    Private _timecodeLine As String = ""
    Private _clipInfoText As String = ""
    Private _eventsText As String = ""
    Private _clipName As String = ""
    Private _clipProgress As Single = 0
    Private _playing As Boolean = False
    ''' <summary>
    ''' Assigned only here and in SeekTo, where Completed becomes Paused on the first seek.
    ''' </summary>
    Private _playbackState As calneRel.PlaybackState = calneRel.PlaybackState.Completed
    Private _player As ReplayAudioPlayer
    ''' <summary>
    ''' Audio buffer length worked out in CreatePlayer; the decoder pass restores it as the stream
    ''' latency when loaded data stops playing.
    ''' </summary>
    Private _audioBufferTicks As Long
    ''' <summary>
    ''' True while the loaded data stream, rather than recorded audio, feeds the player;
    ''' UpdatePlayerRate then keeps the stream at speed 1.
    ''' </summary>
    Private _dataPlaying As Boolean
    Private _angle As Integer = 0
    ''' <summary>
    ''' Frames still to show while not playing forward. The decoder pass sets it after each seek
    ''' request and TryAdvanceFrame counts it down as frames are shown.
    ''' </summary>
    Private _framesToDecode As Integer = 1
    ''' <summary>
    ''' Passes left after a seek request in which the decoder pass sleeps instead of reading while
    ''' frames are already queued.
    ''' </summary>
    Private _idleCount As Integer = 0
    ''' <summary>
    ''' Incremented by TryAdvanceFrame each time playback wanted a frame and none was ready; cleared
    ''' only by ResetMissedFrames.
    ''' </summary>
    Private _missedFrames As Integer
    ''' <summary>
    ''' Eight flags, one per angle, set by MarkAngle once that angle has produced a frame;
    ''' ResetToStart checks angle 0.
    ''' </summary>
    Private _anglesRecorded(7) As Boolean
    Private _outputTexture As calneRel.calneRelTexture
    Private _transition As IDrawable
    Private _matrix As New calneRel.MatrixPosition
    Private _shader As VideoShader2
    ''' <summary>
    ''' The channel this one follows; while set, this channel draws that channel's extra texture and
    ''' hides its own texts.
    ''' </summary>
    Private _linkedTo As ReplayChannel
    ''' <summary>
    ''' The channel following this one; its angle is read as the secondary angle in the decoder
    ''' pass.
    ''' </summary>
    Private _linkedFrom As ReplayChannel
    ''' <summary>
    ''' Shader indexes for RenderFrame: slot 0 the primary angle, slot 1 the secondary one, taken
    ''' from the frame layouts.
    ''' </summary>
    Private _selectedAngles(1) As Integer
    ''' <summary>
    ''' 7680 or 1920 bytes depending on the file format chosen in CreateReaders; sets the size of
    ''' silence and data blocks.
    ''' </summary>
    Private _blockSize As Integer = 0
    Private _dataStream As System.IO.MemoryStream
    Private _dataReading As Boolean
    Private _alphaEnabled As Boolean = False
    ''' <summary>
    ''' Exists only for the VMXAVI format, where other angles are copied into it; its memory is
    ''' freed with FreeHGlobal in DisposeInternal.
    ''' </summary>
    Private _compositeFrame As FrameInfo = Nothing
    Private _selectedIndex As Integer
    ''' <summary>
    ''' Never Nothing: SetClips stores an empty array whenever it gets Nothing or an empty array.
    ''' </summary>
    Private _selectedClips As ChannelInfo() = New ChannelInfo() {}
    ''' <summary>
    ''' Set by RequestRefresh and cleared by the next TryAdvanceFrame that reaches the redraw
    ''' branch.
    ''' </summary>
    Private _refreshRequested As Boolean
    Public _isEnabled As Boolean = False

    Public Delegate Sub ReplayEventHandler(sender As Object, e As ReplayEventArgs)

    Public Event EventRaised As ReplayEventHandler

    ''' <summary>
    ''' The order matters: readers need _session and _cameraCount, the player needs _bufferFrames
    ''' from CreateDecoder, and UpdateRendererBuffer needs the play state, so it runs last.
    ''' </summary>
    Public Sub New(recorder As ReplayRecorder, cameraCount As Integer)
        _recorder = recorder
        _session = _recorder.Session
        _cameraCount = cameraCount
        CreateReaders()
        CreateDecoder()
        CreatePlayer()
        m_RenderState = New ReplayPlayState(_recorder, Me)
        UpdateRendererBuffer()
    End Sub

    ''' <summary>
    ''' Makes the next TryAdvanceFrame redraw the current frame even when no new frame is shown.
    ''' </summary>
    Public Sub RequestRefresh()
        _refreshRequested = True
    End Sub

    ''' <summary>
    ''' Stored per ChannelNumber in the session; when false, RenderFrame draws with the recorder's
    ''' fallback shader.
    ''' </summary>
    Public Property OutputVisible As Boolean
        Get
            Return _session.OutputVisible(ChannelNumber)
        End Get
        Set(value As Boolean)
            If _session.OutputVisible(ChannelNumber) <> value Then
                _session.OutputVisible(ChannelNumber) = value
                RequestRefresh()
            End If
        End Set
    End Property

    Public ReadOnly Property SelectedIndex As Integer
        Get
            Return _selectedIndex
        End Get
    End Property

    Public ReadOnly Property SelectedClips As ChannelInfo()
        Get
            Return _selectedClips
        End Get
    End Property

    ''' <summary>
    ''' A new index drops the selection and refreshes the texts; selecting the current index again
    ''' does nothing.
    ''' </summary>
    Public Sub SelectIndex(index As Integer)
        If index <> _selectedIndex Then
            _selectedIndex = index
            SetClips(Nothing, False, False)
            RefreshDisplay()
        End If
    End Sub

    ''' <summary>
    ''' Removes the clip from the session's list for the selected index and from this channel's
    ''' selection.
    ''' </summary>
    Public Sub ReplaceClip(clip As ChannelInfo)
        _session.Events.Remove(_selectedIndex, clip)
        RemoveClip(clip)
    End Sub

    ''' <summary>
    ''' Matches by reference, so an equal but different ChannelInfo stays in the selection.
    ''' </summary>
    Private Sub RemoveClip(clip As ChannelInfo)
        If ContainsClip(clip) Then
            Dim newClips As New List(Of ChannelInfo)
            For Each item In _selectedClips
                If Not Object.ReferenceEquals(clip, item) Then
                    newClips.Add(item)
                End If
            Next
            SetClips(newClips.ToArray, False, False)
        End If
    End Sub

    Public Function ContainsClip(clip As ChannelInfo) As Boolean
        For Each item In _selectedClips
            If item IsNot Nothing AndAlso Object.ReferenceEquals(item, clip) Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Set the clips to play, if <paramref name="forceprepare"/> is true the display is refreshed even when nothing changed
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetClips(value As ChannelInfo(), playlast As Boolean, forceprepare As Boolean)
        ' Set only when a clip now selected is missing from the new array. A new array that keeps
        ' all current clips and adds more, such as {A} to {A, B}, stores the array but does not
        ' seek or refresh unless forceprepare is set.
        Dim needprepare As Boolean = False
        If value IsNot Nothing AndAlso value.Length > 0 Then
            For Each existing In _selectedClips
                Dim existscurrently As Boolean = False
                For Each item In value
                    If Object.ReferenceEquals(existing, item) Then
                        existscurrently = True
                        Exit For
                    End If
                Next
                If Not existscurrently Then
                    needprepare = True
                    Exit For
                End If
            Next
            _selectedClips = value
        Else
            ' Nothing and empty arrays both clear the selection, and only a non-empty selection
            ' counts as a change.
            If _selectedClips.Length <> 0 Then
                _selectedClips = New ChannelInfo() {}
                needprepare = True
            End If
        End If

        If needprepare Or forceprepare Then
            ' Playing the last selection stops events playback through Play, then seeks to the
            ' first clip's in point with a renderer reset.
            If playlast AndAlso _selectedClips.Length > 0 Then
                If m_RenderState.EventsPlaying() Then Play()
                Dim clipAngle As Integer = _selectedClips(0).StartCamera()
                ' The first clip's start camera is passed only when it differs from the current
                ' angle; otherwise -1, the value other seeks pass.
                If clipAngle = _angle Then clipAngle = -1
                SeekTo(_selectedClips(0).InPoint, True, True, False, clipAngle)
            End If
            RefreshDisplay()
        End If
    End Sub

    Public Sub StepClip(offset As Integer)
        ' Without a selected clip the index starts at 0 and the offset is ignored. The result is
        ' clamped to the list: with 5 clips, current index 3 and offset +4, index 7 becomes 4.
        Dim count As Integer = _session.Events.Count(_selectedIndex)
        If count > 0 Then
            Dim target As ChannelInfo
            Dim index As Integer = 0
            Dim current As ChannelInfo = GetSelectedClip()
            If current IsNot Nothing Then
                index = _session.Events.IndexOf(_selectedIndex, current)
                index += offset
            End If
            If index >= count Then index = count - 1
            If index < 0 Then index = 0
            target = _session.Events.EventAt(_selectedIndex, index)
            SetClips(New ChannelInfo() {target}, True, False)
        End If
    End Sub

    Public Sub TrimStart(frames As Integer)
        TrimClip(frames, False)
    End Sub

    Public Sub TrimEnd(frames As Integer)
        TrimClip(frames, True)
    End Sub

    ''' <summary>
    ''' The edge moves by whole frames of the recorder's frame duration: frames -2 with 400000 ticks
    ''' per frame gives delta -800000. An open out point of Long.MaxValue is never trimmed.
    ''' </summary>
    Private Sub TrimClip(frames As Integer, isEnd As Boolean)
        Dim clip As ChannelInfo = GetSelectedClip()
        If clip IsNot Nothing Then
            Dim delta As Long = frames * _recorder.FrameDurationTicks
            Dim point As Long = clip.InPoint
            If isEnd Then point = clip.OutPoint
            If point >= 0 And point < Long.MaxValue Then
                point += delta
                If isEnd Then
                    ' An end trim is held at or after the in point, a start trim between 0 and the
                    ' out point; after either, the channel seeks to the edited point in
                    ' milliseconds from the oldest segment.
                    If point < clip.InPoint Then point = clip.InPoint
                    clip.OutPoint = point
                    SeekToOffset(BrowserLauncher.TicksToMilliseconds(clip.OutPoint - _recorder.OldestSegmentTicks))
                Else
                    If point > clip.OutPoint Then point = clip.OutPoint
                    If point = Long.MaxValue Then Return
                    If point < 0 Then point = 0
                    clip.InPoint = point
                    SeekToOffset(BrowserLauncher.TicksToMilliseconds(clip.InPoint - _recorder.OldestSegmentTicks))
                End If
                Dim args As New ReplayEventArgs(ReplayChange.j)
                args.Clip = clip
                [RaiseEvent](args)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the first clip in the selection (if any)
    ''' </summary>
    ''' <remarks></remarks>
    Public Function GetSelectedClip() As ChannelInfo
        If _selectedClips.Length > 0 Then Return _selectedClips(0)
        Return Nothing
    End Function

    ''' <summary>
    ''' Writes the current _position into the selected clip, held so that the in point never passes
    ''' the out point and never goes below 0.
    ''' </summary>
    Private Sub SetPoint(isOut As Boolean)
        Dim clip As ChannelInfo = GetSelectedClip()
        If clip IsNot Nothing Then
            Dim args As ReplayEventArgs
            Dim position As Long = _position
            If isOut Then
                If position < clip.InPoint Then position = clip.InPoint
                clip.OutPoint = position
            Else
                If position > clip.OutPoint Then position = clip.OutPoint
                If position < 0 Then position = 0
                clip.InPoint = position
            End If
            args = New ReplayEventArgs(ReplayChange.j)
            args.Clip = clip
            [RaiseEvent](args)
        End If
    End Sub

    ''' <summary>
    ''' Changes the speed of the current clip
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetVolume(value As Double)
        Dim clip As ChannelInfo = GetSelectedClip()
        If clip IsNot Nothing Then
            ' A speed of 0 is stored as -1; other values become a whole percentage, so 0.5 is
            ' stored as 50.
            If value = 0 Then clip.SetSpeedPercent(-1) Else clip.SetSpeedPercent(CInt(value * 100))
            Dim args As New ReplayEventArgs(ReplayChange.j)
            args.Clip = clip
            [RaiseEvent](args)
        End If
    End Sub

    Public Sub GoToInPoint()
        SetPoint(False)
    End Sub

    Public Sub GoToOutPoint()
        SetPoint(True)
    End Sub

    Public ReadOnly Property IsOutputEnabled As Boolean
        Get
            Return _recorder.RenderEnabled
        End Get
    End Property

    ''' <summary>
    ''' Returns fixed-size blocks while reading is on. When fewer than a block's bytes remain the
    ''' stream rewinds, so the data loops and its tail is dropped: a 5000-byte stream with 1920-byte
    ''' blocks yields offsets 0 and 1920, then 0 again.
    ''' </summary>
    Public Function ReadDataBlock() As Byte()
        If _dataReading Then
            Dim block(_blockSize - 1) As Byte
            Dim remaining As Integer = CInt(_dataStream.Length - _dataStream.Position)
            If remaining < block.Length Then _dataStream.Position = 0
            _dataStream.Read(block, 0, block.Length)
            Return block
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Replaces the stream without touching _dataReading, so a read already running continues from
    ''' the start of the new data.
    ''' </summary>
    Public Sub LoadData(data As Byte())
        If _dataStream IsNot Nothing Then
            _dataStream.Dispose()
            _dataStream = Nothing
        End If
        _dataStream = New System.IO.MemoryStream(data)
    End Sub

    ''' <summary>
    ''' Has no effect until LoadData has supplied a stream.
    ''' </summary>
    Public Sub StartDataRead()
        If _dataStream IsNot Nothing Then
            _dataStream.Position = 0
            _dataReading = True
        End If
    End Sub

    Public Sub StopDataRead()
        _dataReading = False
    End Sub

    Public Sub LinkChannel(channel As ReplayChannel)
        Dim previous As ReplayChannel = Nothing
        ' Any other existing link is broken on both sides first. This channel then follows channel,
        ' and channel's _linkedFrom points back here. Linking to the same channel again keeps both.
        If _linkedTo IsNot Nothing AndAlso Not Object.ReferenceEquals(_linkedTo, channel) Then
            _linkedTo._linkedFrom = Nothing
            _linkedTo._linkedTo = Nothing
            previous = _linkedTo
        End If
        If Not Object.ReferenceEquals(_linkedTo, channel) Then
            _linkedTo = channel
            _linkedFrom = Nothing
            If channel IsNot Nothing Then
                channel._linkedTo = Nothing
                channel._linkedFrom = Me
            End If
            ' Unlinking takes over the old leader's position and clears the frames still to show
            ' before re-seeking; linking stops this channel's own playback, resets its renderer
            ' and re-seeks the new leader.
            If channel Is Nothing Then
                If previous IsNot Nothing Then _position = previous._position
                _framesToDecode = 0
                RefreshPosition()
            Else
                Play()
                ResetRendererPlaying()
                channel.RefreshPosition()
            End If
        End If
    End Sub

    Public Sub ClearAngles()
        For x = 0 To _anglesRecorded.Length - 1
            _anglesRecorded(x) = False
        Next
    End Sub

    Public Sub StartThread()
        ' Calling it again while the worker exists does nothing.
        If m_VideoThread Is Nothing Then m_VideoThread = New LoopingWorker(AddressOf DecoderThread)
    End Sub

    Public Sub StopThread()
        If m_VideoThread IsNot Nothing Then
            m_VideoThread.Dispose()
            m_VideoThread = Nothing
        End If
    End Sub

    Private Sub WriteAudioBlocks(frame As LastFrame)
        If frame IsNot Nothing AndAlso frame.Forward IsNot Nothing Then
            For Each block In frame.Forward
                WriteAudio(block.Data)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Every audio write, recorded, silence or loaded data, goes to the same player stream.
    ''' </summary>
    Private Sub WriteAudio(data As Byte())
        Dim audio As ReplayAudioPlayer = _player
        audio.Stream.Write(data, audio, audio.WriteFlags)
    End Sub

    Private Sub WriteSilence()
        ' Zeroed blocks are written two per pass, counting 100000 ticks each, until
        ' AppState.Host.AudioLatency is covered. Example: 400000 writes 4 blocks.
        Dim silence(_blockSize - 1) As Byte
        Dim limit As Integer = AppState.Host.AudioLatency
        Dim offset As Integer = 0
        Do While offset < limit
            WriteAudio(silence)
            offset += 100000
            WriteAudio(silence)
            offset += 100000
        Loop
    End Sub

    Public Sub PauseRender()
        If m_RenderState IsNot Nothing Then m_RenderState.Pause()
    End Sub

    Public Sub ResumeRender()
        If m_RenderState IsNot Nothing Then m_RenderState.ResumeRequests()
    End Sub

    Public ReadOnly Property ActiveRenderer As ReplayPlayState
        Get
            Return m_RenderState
        End Get
    End Property

    Public ReadOnly Property MissedFrames As Integer
        Get
            Return _missedFrames
        End Get
    End Property

    Public Sub ResetMissedFrames()
        _missedFrames = 0
    End Sub

    ''' <summary>
    ''' Only the recorder's second channel reports 1; the first channel and any channel not
    ''' registered with the recorder report 0.
    ''' </summary>
    Public ReadOnly Property ChannelNumber As Integer
        Get
            If _recorder IsNot Nothing AndAlso Object.ReferenceEquals(_recorder.SecondChannel, Me) Then Return 1
            Return 0
        End Get
    End Property

    Public ReadOnly Property Decoder As DecodedFrameQueue
        Get
            Return _decoder
        End Get
    End Property

    Public ReadOnly Property IsBusy As Boolean
        Get
            If _playing Or m_RenderState.EventsPlaying() Then Return True
            Return False
        End Get
    End Property

    Public Sub SetAngle(newAngle As Integer, syncothers As Boolean, forceApply As Boolean)
        ' Channels numbered at or above the recorder's slot count are held to angle 0.
        If ChannelNumber >= _recorder.SlotCount Then newAngle = 0
        If _angle <> newAngle Then
            _angle = newAngle
            [RaiseEvent](New ReplayEventArgs(ReplayChange.c))
            ' While paused with syncothers set, the channel re-seeks to the displayed position so
            ' the still frame shows the new angle; a follower seeks the channel it follows.
            If Not _playing And syncothers Then
                Dim linked As ReplayChannel = _linkedTo
                If linked IsNot Nothing Then linked.SeekTo(linked._displayPosition, True, False, False, -1) Else SeekTo(_displayPosition, True, False, False, -1)
            End If
            ' Without forceApply the play state is not told of the angle, as when the decoder pass
            ' applies an angle that came from the play state itself.
            If forceApply Then m_RenderState.SetAngle(newAngle)
        End If
    End Sub

    Public ReadOnly Property Angle As Integer
        Get
            Return _angle
        End Get
    End Property

    Private Sub RenderState_CurrentEventChanged(sender As Object, e As System.EventArgs) Handles m_RenderState.CurrentEventChanged
        ' Errors from EventRaised handlers are logged here so they do not reach the play state
        ' that raised the change.
        Try
            Dim args As New ReplayEventArgs(ReplayChange.e)
            args.Clip = m_RenderState.CurrentClip
            [RaiseEvent](args)
        Catch ex As Exception
            Logger.WriteLine("Replay_CurrentEventChanged", ex.ToString)
        End Try
    End Sub

    Private Sub VideoThread_ThreadException(sender As Object, e As ThreadExceptionEventArgs) Handles m_VideoThread.ExceptionThrown
        Logger.WriteLine("Replay.Decoder", e.Exception.ToString)
    End Sub

    Private Sub RenderState_Loading(sender As Object, e As System.EventArgs) Handles m_RenderState.Loading
        RaiseStatusFlag(ReplayChange.g, m_RenderState.IsLoading)
    End Sub

    Private Sub RenderState_Refresh(sender As Object, e As System.EventArgs) Handles m_RenderState.RefreshRequested
        [RaiseEvent](New ReplayEventArgs(ReplayChange.f))
    End Sub

    ''' <summary>
    ''' Decoder thread, reads the next frames and audio for the renderer
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DecoderThread()
        Try
            If _recorder IsNot Nothing Then
                Dim renderState As ReplayPlayState = m_RenderState
                ' Each call does one step and returns: it takes at most one seek request and reads
                ' at most one frame, sleeping 2, 10, 100 or 500 ms depending on why it stopped.
                Dim request As SeekRequest = renderState.TakeRequest()
                Dim stream As ReplayAudioStream = CType(GetAudioStream(), ReplayAudioStream)
                If request IsNot Nothing Then
                    ' Audio and queued frames are flushed only when no still frames remain to be
                    ' shown from an earlier request.
                    If _framesToDecode <= 0 Then
                        If request.FlushAudio Then
                            CType(stream, AudioStream).Pause()
                            stream.Flush()
                            m_RenderState.AudioFlushed()
                            ' The flushed stream is refilled with zeroed blocks covering
                            ' AppState.Host.AudioLatency before new audio arrives.
                            WriteSilence()
                        End If
                        If request.FlushFrames Then _decoder.Clear()
                    End If
                    ' After a request, the next five passes without a request sleep while the
                    ' queue still holds frames.
                    _idleCount = 5
                    ' Forward playback needs no count because TryAdvanceFrame shows frames while
                    ' playing. A flush shows one new frame; otherwise the queued frames plus two
                    ' are shown, so 3 queued frames give 5.
                    If _playing And _speed > 0 Then
                        _framesToDecode = 0
                    ElseIf request.FlushFrames Then
                        _framesToDecode = 1
                    Else
                        _framesToDecode = _decoder.Count + 1 + 1
                    End If
                ElseIf _idleCount > 0 Then
                    _idleCount -= 1
                    If _decoder.Count > 0 Then
                        Thread.Sleep(10)
                        Return
                    End If
                End If
                ' A frame is read only when the queue has a free slot; a full queue waits 2 ms.
                If _decoder.FreeCount > 0 Then
                    Dim linkedFrom As ReplayChannel = _linkedFrom
                    Dim layout As OverlayLayout = renderState.TakeLayout()
                    ' A layout flag of 0 or more carries an angle chosen by the play state,
                    ' applied without re-seeking or echoing it back.
                    If layout.Flags >= 0 Then SetAngle(layout.Flags, False, False)
                    Dim primary As Integer = _angle
                    Dim secondary As Integer = _angle
                    ' The channel following this one supplies the secondary angle, so its frame
                    ' travels in the same queued frame.
                    If linkedFrom IsNot Nothing Then secondary = linkedFrom._angle
                    Dim frame As LastFrame = BuildAudioFrame(primary, secondary, _session.AudioSource)
                    If frame IsNot Nothing Then
                        ' The primary angle goes into layout.Index and the secondary angle into
                        ' layout.Count; TryAdvanceFrame copies them into _selectedAngles for the
                        ' shaders.
                        layout.Index = frame.Count
                        layout.Count = frame.Index
                        ' During events playback the play state checks the frame time against the
                        ' clip's out point before the frame is queued.
                        If m_RenderState.EventsPlaying() Then m_RenderState.AdvanceAtOutPoint(frame.Time, layout)
                        If m_RenderState.TakeFinished() Then layout.Enabled = True
                        m_RenderState.FrameRead(frame, layout.OffsetX)
                        Dim args As New ReplayEventArgs(ReplayChange.d)
                        args.Flag = m_RenderState.EventsPlaying()
                        [RaiseEvent](args)
                        _decoder.Enqueue(frame, layout, _reverse)
                        ' Switching to loaded data flushes the stream once, drops its latency to 0
                        ' and sets speed 1; the queue is then topped up to 200 blocks or until
                        ' ReadDataBlock returns Nothing.
                        If renderState.MusicPlaying() Then
                            If Not _dataPlaying Then
                                stream.Flush()
                                stream.LatencyMilliseconds = 0
                                _dataPlaying = True
                                UpdatePlayerRate()
                            End If
                            Do While stream.QueuedBlocks < 200
                                Dim data As Byte() = ReadDataBlock()
                                If data Is Nothing Then Exit Do
                                WriteAudio(data)
                            Loop
                        Else
                            ' Switching back restores the latency worked out from
                            ' _audioBufferTicks and the playback speed before the frame's recorded
                            ' audio is written.
                            If _dataPlaying Then
                                _dataPlaying = False
                                stream.LatencyMilliseconds = CInt(BrowserLauncher.TicksToMilliseconds(_audioBufferTicks))
                                UpdatePlayerRate()
                            End If
                            WriteAudioBlocks(frame)
                        End If
                        ' With neither a primary nor a secondary frame, reaching the recorder's
                        ' channel position resets the renderer and stops playback; no angles are
                        ' marked.
                        If frame.Current Is Nothing AndAlso frame.Previous Is Nothing Then
                            If frame.Time >= _recorder.ChannelPosition Then
                                ResetRenderer(False)
                                Play()
                            End If
                            Return
                        End If
                        ' Only angles that delivered a frame are marked as recorded.
                        If frame.Current IsNot Nothing Then MarkAngle(frame.Count)
                        If frame.Previous IsNot Nothing Then MarkAngle(frame.Index)
                        Return
                    End If
                    Thread.Sleep(100)
                    Return
                End If
                Thread.Sleep(2)
                Return
            End If
            Thread.Sleep(100)
        Catch ex As Exception
            ' Any failure is logged and the pass backs off for 500 ms.
            Logger.WriteLine("Replay.Decoder", ex.ToString)
            Thread.Sleep(500)
        End Try
    End Sub

    Private Sub MarkAngle(index As Integer)
        If Not _anglesRecorded(index) Then _anglesRecorded(index) = True
    End Sub

    ''' <summary>
    ''' Playback stops first. The offset is frames times the frame duration: -3 frames at 400000
    ''' ticks moves back 1200000 ticks, and SeekTo holds the result at 0 or above.
    ''' </summary>
    Public Sub SeekByFrames(frames As Long)
        Play()
        Dim delta As Integer = CInt(_recorder.FrameDurationTicks * frames)
        SeekTo(_position + delta, True, False, False, -1)
    End Sub

    Public Sub TogglePlay()
        ' Play pauses a playing channel; a paused one starts at one frame per step.
        If _playing Then Play() Else StartPlayback(1)
    End Sub

    ''' <summary>
    ''' Raise an event
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub [RaiseEvent](e As ReplayEventArgs)
        ' Handlers run on the calling thread, which for frame-read notices is the decoder worker,
        ' not the thread that created the channel.
        RaiseEvent EventRaised(Me, e)
    End Sub

    Protected Sub RaiseStatus(type As ReplayChange)
        RaiseEvent EventRaised(Me, New ReplayEventArgs(type))
    End Sub

    Protected Sub RaiseStatusFlag(type As ReplayChange, flag As Boolean)
        RaiseEvent EventRaised(Me, New ReplayEventArgs(type, flag))
    End Sub

    Protected Sub RaiseStatusValue(type As ReplayChange, value As Integer)
        RaiseEvent EventRaised(Me, New ReplayEventArgs(type, value))
    End Sub

    Public ReadOnly Property ActiveStreamIndex As Integer
        Get
            Return _activeStreamIndex
        End Get
    End Property

    ''' <summary>
    ''' Positions earlier than the oldest recorded segment are raised to it before both read
    ''' positions are set.
    ''' </summary>
    Public Sub SetPositionFloor(position As Long)
        If position < _recorder.OldestSegmentTicks Then position = _recorder.OldestSegmentTicks
        _videoPosition = position
        _audioPosition = position
    End Sub

    ''' <summary>
    ''' Search an array of readers for the latest time
    ''' </summary>
    ''' <remarks></remarks>
    Private Function GetLatestEnd(readers As SegmentReader()) As Long
        ' Scans readers 0 to _session.CameraCount - 1; readers(0) must exist.
        Dim endtime As Long = readers(0).OwnedLength
        For x = 1 To _session.CameraCount - 1
            If readers(x).OwnedLength > endtime Then endtime = readers(x).OwnedLength
        Next
        Return endtime
    End Function

    Public Function GetMaxPosition() As Long
        Return GetLatestEnd(_videoReaders)
    End Function

    ''' <summary>
    ''' The slot must hold a reader, so the index must be below the camera count used in
    ''' CreateReaders.
    ''' </summary>
    Friend Sub PushFrame(index As Integer, segment As CachedSegment)
        _videoReaders(index).AssignSegment(segment)
    End Sub

    Friend Sub PushSample(index As Integer, segment As CachedSegment)
        _audioReaders(index).AssignSegment(segment)
    End Sub

    Public Property Reverse As Boolean
        Get
            Return _reverse
        End Get
        Set(value As Boolean)
            _reverse = value
        End Set
    End Property

    Public Sub UpdateRendererBuffer()
        ' The session's event duration is held to 100 to 2000 ms before it becomes the transition
        ' length: 50 becomes 100 and 3000 becomes 2000.
        Dim interval As Integer = _session.EventDuration
        If interval < 100 Then interval = 100 'don't go below 100ms
        If interval > 2000 Then interval = 2000
        m_RenderState.SetTransition(TransitionNames.ToEffect(_session.EventTransition), BrowserLauncher.MillisecondsToTicks(interval), _session.MatchReplaySpeed)
    End Sub

    Private Sub CreatePlayer()
        ' The audio buffer covers AppState.Host.AudioLatency plus the decode buffer. Example: 8 frames of
        ' 400000 ticks add 3200000.
        _audioBufferTicks = AppState.Host.AudioLatency + _bufferFrames * _recorder.FrameDurationTicks
        _player = New ReplayAudioPlayer(AppState.ProgramSound.AudioOutput, "Replay", CInt(BrowserLauncher.TicksToMilliseconds(_audioBufferTicks)))
        ' Auto play is off because TryAdvanceFrame starts and pauses the stream with each shown
        ' frame.
        _player.Stream.AutoPlay = False
        _player.Stream.SetFormat(_session.GetAudioFormat())
        DirectCast(_player, AudioConfig).FollowsInput = True
        UpdateMuteState()
    End Sub

    Public Sub UpdateMuteState()
        _player.Stream.MuteSlowMotion = Not _session.SlowMotionAudio
    End Sub

    Public ReadOnly Property Player As ReplayAudioPlayer
        Get
            Return _player
        End Get
    End Property

    Private Sub CreateDecoder()
        ' Runs only once; later calls keep the existing decoder and shader.
        If _decoder Is Nothing Then
            _shader = AppState.Host.Shaders.NewShader()
            Dim format As Integer
            Dim order As calneRel.FieldOrder
            Dim highPerformance As Boolean
            Dim interlaced As Boolean = False
            order = _recorder.FieldOrder
            If order <> calneRel.FieldOrder.Progressive Then interlaced = True
            Dim frameDuration As Integer
            Dim isCodec As Boolean
            Dim width As Integer
            Dim size As Size = _recorder.Resolution
            frameDuration = _recorder.FrameDuration
            format = CInt(_recorder.VideoFormat)
            width = _recorder.Width
            ' Longer recorded frames get fewer buffered frames: 300000 ticks or more gives 4,
            ' 160000 or more gives 8, shorter gives 12.
            If frameDuration >= 300000 Then
                _bufferFrames = 4
            ElseIf frameDuration >= 160000 Then
                _bufferFrames = 8
            Else
                _bufferFrames = 12
            End If
            Dim texture As calneRel.calneRelTexture
            Dim pixelFormat As New SampleFormat(CType(format, SlimDX.Direct3D9.Format))
            pixelFormat.m = True
            highPerformance = AppConfig.Default.HighPerformanceMode
            ' High performance mode is turned on just for the decoder construction and the earlier
            ' setting is put back right after.
            If Not highPerformance Then AppConfig.Default.HighPerformanceMode = True
            isCodec = False
            ' The VMXAVI format is passed to the decoder as a codec source, matching the codec
            ' readers CreateReaders makes for it.
            If _session.Format.FileFormat = calneRel.Replay.ReplayFileFormat.VMXAVI Then isCodec = True
            _decoder = New DecodedFrameQueue(AppState.Host.DecoderDevice, size, pixelFormat, VideoFormatItem.FromDuration(frameDuration, interlaced), width, AppState.Host.FrameRate, _bufferFrames, calneRel.DeinterlaceType.Discard, _shader, False, order, 2, isCodec)
            AppConfig.Default.HighPerformanceMode = highPerformance
            ' Example: a host frame of 200000 ticks, 2 output frames per frame and a recorded
            ' frame of 400000 ticks give a factor of 1.0, so speed 0.5 sets a decoder rate of 0.5.
            _rateFactor = CSng(AppState.Host.FrameRate.FrameDuration * _decoder.OutputFramesPerFrame / frameDuration)
            _decoder.Rate = CSng(_speed * _rateFactor)
            texture = _decoder.Texture
            ' The output texture is a render target with the decoder texture's size and format,
            ' drawn into by RenderFrame.
            _outputTexture = New calneRel.calneRelTexture(AppState.Host.Device, texture.Width, texture.Height, 1, SlimDX.Direct3D9.Usage.RenderTarget, texture.Format, SlimDX.Direct3D9.Pool.Default)
            ' Every recorder shader shares this channel's shader's SharedEffect.
            For Each videoShader In _recorder.VideoShaders
                videoShader.SharedEffect = _shader.SharedEffect
            Next
        End If
    End Sub

    Public Sub ResetToStart()
        Dim oldest As Long = _recorder.OldestSegmentTicks
        ' A seek to 0 happens once the oldest segment has moved past the displayed position, or
        ' while angle 0 has never produced a frame.
        If oldest > _displayPosition Or Not _anglesRecorded(0) Then SeekTo(0, True, True, False, -1)
    End Sub

    Public Sub SetSpeed(newSpeed As Double, notify As Boolean, applyRenderer As Boolean)
        ' Speed is held to 0 to 1. Any speed other than 1 drops the step to one frame, and
        ' SetFramesPerStep raises the speed back to 1 when the step grows.
        If newSpeed < 0 Then newSpeed = 0
        If newSpeed >= 1 Then newSpeed = 1
        If _speed <> newSpeed Then
            If newSpeed <> 1 Then SetFramesPerStep(1)
            _speed = newSpeed
            If _decoder IsNot Nothing Then _decoder.Rate = CSng(_speed * _rateFactor)
            ' Without applyRenderer the play state keeps its speed, as when TryAdvanceFrame takes
            ' a speed that came from a frame layout.
            If applyRenderer Then m_RenderState.SetSpeed(CSng(_speed))
            UpdatePlayerRate()
            RefreshDisplay()
            If notify Then RaiseStatus(ReplayChange.k)
        End If
    End Sub

    Public ReadOnly Property OutputTexture As calneRel.calneRelTexture
        Get
            Return _outputTexture
        End Get
    End Property

    Public ReadOnly Property AlphaEnabled As Boolean
        Get
            Return _alphaEnabled
        End Get
    End Property

    Public ReadOnly Property SelectedAnglesList As Integer()
        Get
            Return _selectedAngles
        End Get
    End Property

    Public Function IsActiveOutput() As Boolean
        Dim recorder As ReplayRecorder = _recorder
        If recorder IsNot Nothing Then
            ' Returns true only when the recorder's channel mode picks this channel as first or
            ' second channel.
            If recorder.ChannelMode = calneRel.Replay.ReplayChannelMode.A And Object.ReferenceEquals(recorder.FirstChannel, Me) Then Return True
            If recorder.ChannelMode = calneRel.Replay.ReplayChannelMode.B And Object.ReferenceEquals(recorder.SecondChannel, Me) Then Return True
        End If
        Return False
    End Function

    Public Function TryAdvanceFrame() As Boolean
        ' A follower only copies the leader's secondary angle as its primary one and draws,
        ' reporting no new frame of its own.
        Dim linked As ReplayChannel = _linkedTo
        If linked IsNot Nothing Then
            _selectedAngles(0) = linked._selectedAngles(1)
            RenderFrame(0)
            Return False
        End If
        Dim frameDecoder As DecodedFrameQueue = _decoder
        If frameDecoder.CanDraw() Then
            ' New frames are taken only while frames remain to be shown or playback is running;
            ' ShowNext is told whether still frames are pending.
            If _recorder IsNot Nothing AndAlso (_framesToDecode > 0 Or _playing) Then
                If frameDecoder.ShowNext(_framesToDecode > 0) Then
                    _position = frameDecoder.FrameTime
                    Dim layout As OverlayLayout = frameDecoder.CurrentLayout()
                    ' Angles and the transition frame are updated only from layouts with an X
                    ' offset of 0 or more; others only pass the frame time.
                    If layout.OffsetX >= 0 Then
                        _selectedAngles(0) = layout.Index
                        _selectedAngles(1) = layout.Count
                        m_RenderState.SetTransitionFrame(layout.OffsetX, layout.Scale)
                    Else
                        m_RenderState.SetFrameTime(frameDecoder.GetFrameTime())
                    End If
                    ' A positive layout opacity differing from the current speed is applied as the
                    ' new speed, without passing it back to the play state.
                    If layout.Opacity > 0 AndAlso layout.Opacity <> _speed Then SetSpeed(layout.Opacity, True, False)
                    ' An enabled layout outside events playback and loading goes to PlayIfAllowed.
                    If layout.Enabled AndAlso Not m_RenderState.EventsPlaying() AndAlso Not m_RenderState.IsLoading Then PlayIfAllowed()
                    If layout.Visible Then RaiseStatusFlag(ReplayChange.h, False)
                    Dim audio As ReplayAudioPlayer = _player
                    ' The audio stream plays only while playing with queued blocks, and is paused
                    ' on every other shown frame.
                    If _playing AndAlso audio.Stream.QueuedBlocks > 0 Then audio.Stream.Play() Else DirectCast(audio.Stream, AudioStream).Pause()
                    If _framesToDecode > 0 Then _framesToDecode -= 1
                    RefreshDisplay()
                    Return True
                End If
                If _playing Then
                    _missedFrames += 1
                    Return False
                End If
            End If
            ' With no new frame, the channel still redraws when a refresh was requested or the
            ' recorder is rendering in live mode.
            If _refreshRequested Or (_recorder.RenderEnabled And _recorder.Session.LiveMode) Then
                _refreshRequested = False
                RenderFrame(0)
                Return True
            End If
        End If
        Return False
    End Function

    Public Sub PlayIfAllowed()
        ' Play only acts on a playing channel, which it pauses, and only when the session does not
        ' continue playback.
        If Not _session.ContinuePlayback Then Play()
    End Sub

    Public Sub SetTransition(effect As calneRel.TransitionEffect)
        _transition = AppState.Transitions.CreateEffect(effect)
    End Sub

    Private Function GetSourceTexture() As calneRel.calneRelTexture
        Dim linked As ReplayChannel = _linkedTo
        ' A follower draws the first extra texture of the leader's decoder instead of its own
        ' decoder texture.
        If linked IsNot Nothing Then Return linked.Decoder.Texture.ExtraTextures(0)
        Return _decoder.Texture
    End Function

    Private Function IsLinkedOrActive() As Boolean
        ' In live mode, linked channels and the recorder's active channel show the live output
        ' instead of decoded frames.
        If HasLinkedNeighbors() Then Return True
        Return Object.ReferenceEquals(_recorder.ActiveChannel, Me)
    End Function

    ''' <summary>
    ''' Draw the frame into the output texture
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RenderFrame(progress As Single)
        Try
            ' OpenTarget is always paired with CloseTarget in Finally, including on the early return and on
            ' exceptions.
            AppState.Host.OpenTarget(_outputTexture.PrimarySurface)
            Dim shader As VideoShader2
            ' Both shaders are picked by the selected angles and replaced by the fallback shader
            ' when the output is hidden.
            Dim secondShader As VideoShader2 = _recorder.VideoShaders(_selectedAngles(1))
            shader = _recorder.VideoShaders(_selectedAngles(0))
            If Not _session.OutputVisible(ChannelNumber) Then
                shader = _recorder.FallbackShader
                secondShader = _recorder.FallbackShader
            End If
            Dim outputs As ChannelOutput()
            Dim output As ChannelOutput
            Dim texture As calneRel.calneRelTexture
            ' The live path draws the channel output for the primary angle at full level and
            ' returns; CloseTarget still runs in Finally.
            If _recorder.RenderEnabled AndAlso _recorder.Session.LiveMode AndAlso IsLinkedOrActive() AndAlso Not m_RenderState.ShowsRecordedLive() Then
                outputs = _recorder.ChannelOutputs
                If outputs IsNot Nothing Then
                    output = outputs(_selectedAngles(0))
                    If output IsNot Nothing Then
                        texture = output.StartAndGetTexture()
                        If texture IsNot Nothing Then AppState.Host.DrawTexture(texture, AppState.Host.DrawLevels()(255), output.GetShader(), _matrix.Matrix, False)
                    End If
                End If
                Return
            End If
            Dim sourceTexture As calneRel.calneRelTexture = GetSourceTexture()
            Dim transition As IDrawable = _transition
            ' With a transition, the source texture is drawn with the primary shader when the
            ' transition's first layer is enabled, and the decoder's extra texture with the
            ' secondary shader when its second layer is visible.
            If transition IsNot Nothing Then
                transition.Draw(progress, Nothing, _matrix.Matrix, Nothing, _matrix.Matrix)
                If transition.IsEnabled() Then
                    transition.Attach(shader)
                    AppState.Host.DrawTexture(sourceTexture, AppState.Host.DrawLevels()(transition.GetIndex()), shader, transition.GetTransform(), False)
                    transition.Detach(shader)
                End If
                If transition.IsVisible() Then
                    Dim extra As calneRel.calneRelTexture = _decoder.Texture.ExtraTextures(0)
                    If extra IsNot Nothing Then
                        transition.Bind(secondShader)
                        AppState.Host.DrawTexture(extra, AppState.Host.DrawLevels()(transition.GetTotal()), secondShader, transition.GetProjection(), False)
                        transition.Unbind(secondShader)
                    End If
                End If
            Else
                AppState.Host.DrawTexture(sourceTexture, AppState.Host.DrawLevels()(255), shader, _matrix.Matrix, False)
            End If
        Finally
            AppState.Host.CloseTarget()
        End Try
    End Sub

    Private Sub UpdatePlayerRate()
        Dim stream As AudioStream = GetAudioStream()
        If stream IsNot Nothing Then
            ' Loaded data always plays at speed 1; recorded audio follows the playback speed.
            If _dataPlaying Then stream.Speed = 1 Else stream.Speed = _speed
        End If
    End Sub

    Private Sub SetFramesPerStep(frames As Integer)
        ' Steps are held to 1 to 30 frames. Going back to 1 from a larger step while paused
        ' re-seeks, and any larger step forces speed 1.
        If frames < 1 Then frames = 1
        If frames >= 30 Then frames = 30
        If _recorder IsNot Nothing Then
            If Not _playing And frames = 1 And _framesPerStep > 1 Then RefreshPosition()
            _framesPerStep = frames
            If frames <> 1 Then SetSpeed(1, True, False)
        End If
    End Sub

    Public Sub RefreshPosition()
        ' Seek failures are logged instead of thrown, so callers such as LinkChannel go on.
        Try
            SeekTo(_position, True, False, False, -1)
        Catch ex As Exception
            Logger.WriteLine("ReplayControllerRefreshPosition", ex.ToString)
        End Try
    End Sub

    Public Sub SeekToDisplay()
        SeekTo(_displayPosition, True, True, False, -1)
    End Sub

    Private Function GetAudioStream() As AudioStream
        If _player IsNot Nothing Then Return _player.Stream
        Return Nothing
    End Function

    Public Function HasLinkedNeighbors() As Boolean
        If _linkedTo IsNot Nothing Or _linkedFrom IsNot Nothing Then Return True
        Return False
    End Function

    Public Function GetRemainingTime() As Long
        ' Gives the span from the oldest segment to the recorder's channel position in
        ' milliseconds, or 0 without a recorder.
        If _recorder IsNot Nothing Then Return BrowserLauncher.TicksToMilliseconds(_recorder.ChannelPosition - _recorder.OldestSegmentTicks)
        Return 0
    End Function

    Public Function GetCurrentOffset() As Long
        Return BrowserLauncher.TicksToMilliseconds(DisplayPosition - _recorder.OldestSegmentTicks)
    End Function

    Public Sub SeekToOffset(offset As Long)
        ' Negative offsets clamp to 0. The offset is converted with MillisecondsToTicks and measured from the
        ' oldest segment, mirroring GetCurrentOffset.
        If offset < 0 Then offset = 0
        Dim position As Long = BrowserLauncher.MillisecondsToTicks(offset) + _recorder.OldestSegmentTicks
        If offset = 0 Then SeekTo(position, True, True, False, -1) Else SeekTo(position, True, True, False, -1)
    End Sub

    Public ReadOnly Property Source As ReplayChannel
        Get
            ' A follower reports the channel it follows as its source.
            If _linkedTo IsNot Nothing Then Return _linkedTo
            Return Me
        End Get
    End Property

    Public Sub Play()
        ' Does nothing unless playing. It pauses playback, hands the current position, angle and
        ' speed to the play state as the stop point, pauses audio and drops back to one frame per
        ' step.
        If _playing Then
            _playing = False
            SyncRenderer()
            Dim stream As AudioStream = GetAudioStream()
            If stream IsNot Nothing Then stream.Pause()
            SetFramesPerStep(1)
            RaiseStatus(ReplayChange.i)
        End If
    End Sub

    Protected Sub SyncRenderer()
        If m_RenderState IsNot Nothing Then m_RenderState.SetStopPosition(_position, _angle, CSng(_speed))
    End Sub

    Public Sub SeekTo(position As Long, refresh As Boolean, reset As Boolean, force As Boolean, Optional clipAngle As Integer = -1)
        If _recorder IsNot Nothing Then
            ' Once a seek has happened, the state stays Paused.
            If _playbackState = calneRel.PlaybackState.Completed Then _playbackState = calneRel.PlaybackState.Paused
            If position < 0 Then position = 0
            ' A reset clears the play state and then gives it the current stop position before the
            ' seek is queued.
            If reset Then
                ResetRenderer(False)
                SyncRenderer()
            End If
            m_RenderState.Seek(position, refresh, refresh, clipAngle, -1.0F, False, force)
            ' The texts show the requested position at once, before the decoder has read a frame
            ' there.
            UpdateDisplay(position)
        End If
    End Sub

    Private Sub ResetRenderer(playing As Boolean)
        m_RenderState.Reset(playing)
        RaiseStatus(ReplayChange.f)
    End Sub

    Public Sub Pause()
        ' Unlike Play, this always raises the status, leaves the step size as it is and does not
        ' hand a stop position to the play state.
        _playing = False
        Dim stream As AudioStream = GetAudioStream()
        If stream IsNot Nothing Then stream.Pause()
        RaiseStatus(ReplayChange.i)
    End Sub

    Public Sub StartPlayback(frames As Integer)
        SetFramesPerStep(frames)
        _playing = True
        RaiseStatus(ReplayChange.i)
    End Sub

    Public Sub PlayNormal()
        StartPlayback(1)
    End Sub

    Public Sub ResumeOrStart()
        ' A running channel only has its step size dropped back to 1.
        If Not _playing Then
            StartPlayback(1)
        ElseIf _framesPerStep <> 1 Then
            SetFramesPerStep(1)
        End If
    End Sub

    Public ReadOnly Property Playing As Boolean
        Get
            Return _playing
        End Get
    End Property

    Default Public ReadOnly Property AngleRecorded(angleIndex As Integer) As Boolean
        Get
            Return _anglesRecorded(angleIndex)
        End Get
    End Property

    Public Sub RefreshDisplay()
        UpdateDisplay(_position)
    End Sub

    Private Function CountClips(clips As ChannelInfo()) As Integer
        ' Counts each selected camera of each clip, or 1 for a clip without camera flags: one clip
        ' with cameras True, False, True plus one clip without flags gives 3.
        Dim count As Integer = 0
        If clips IsNot Nothing Then
            For Each clip In clips
                If clip.Cameras IsNot Nothing Then
                    For Each flag In clip.Cameras
                        If flag Then count += 1
                    Next
                Else
                    count += 1
                End If
            Next
        End If
        Return count
    End Function

    ''' <summary>
    ''' Update the display texts for the given position and report them
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateDisplay(position As Long)
        _displayPosition = position
        Dim progress As Single = 0
        Dim remaining As Long = 0
        Dim clip As ChannelInfo = m_RenderState.CurrentClip
        Dim clips As ChannelInfo() = _selectedClips
        Dim clipInfo As String = ""
        Dim clipLabel As String = ""
        ' The label counts from 1 with two digits, so index 0 shows as Events01.
        Dim eventsLabel As String = "Events" & (_selectedIndex + 1).ToString("00")
        Dim timeText As String = ""
        Dim clipCount As Integer = 0
        Dim clipIndex As Integer = 0
        Dim currentSpeed As Single = CSng(_speed)
        Dim shownTime As Date = DisplayTime
        Dim timecode As String = shownTime.ToString("HH:mm:ss.ff")
        Dim speedText As String = CStr(Math.Round(currentSpeed * 100, 0)) & "%"
        Dim durationText As String = ""
        ' Outside events playback the first selected clip replaces the play state's current clip,
        ' and the count covers the whole selection.
        If Not m_RenderState.EventsPlaying() AndAlso clips.Length > 0 Then
            clipCount = CountClips(clips)
            clip = clips(0)
        End If
        If clip IsNot Nothing Then
            GetTimeAt(clip.InPoint)
            GetTimeAt(clip.EndPoint)
            Dim duration As Long = 0
            Dim label As String = "DUR: "
            If m_RenderState.EventsPlaying() Then
                clipCount = m_RenderState.ClipCount()
                clipIndex = m_RenderState.CurrentClipIndex()
                Dim elapsed As Long = m_RenderState.ElapsedTicks()
                Dim total As Long = m_RenderState.TotalTicks()
                ' During events playback the progress is elapsed over total: 30000000 of 120000000
                ' ticks gives 0.25 with 90000000 ticks remaining.
                If total > 0 AndAlso elapsed >= 0 Then
                    progress = CSng(elapsed / total)
                    remaining = total - elapsed
                    If remaining < 0 Then remaining = 0
                End If
                duration = remaining
                label = "REM: "
            Else
                ' Otherwise the duration is each clip's length over the speed for each repeat plus
                ' one transition gap, less the final gap. Two clips of 40000000 ticks at speed 0.5
                ' with a gap of 5000000 give 165000000 ticks.
                Dim clipSpeed As Single = currentSpeed
                ' A zero speed is treated as 0.01 to avoid dividing by zero; the text is still
                ' replaced by dashes below.
                If clipSpeed <= 0 Then clipSpeed = 0.01F
                Dim gap As Long = m_RenderState.TransitionGap(1.0F)
                For Each item In clips
                    If item.HasOwnSpeed() Then clipSpeed = item.SpeedFactor
                    Dim repeats As Integer = item.RepeatCount
                    Dim length As Long = item.Length
                    For x = 0 To repeats - 1
                        duration = CLng(duration + length / clipSpeed)
                        duration += gap
                    Next
                Next
                If clips.Length > 0 Then duration -= gap
            End If
            If duration < 0 Then duration = 0
            Dim durationTime As New Date
            ' Positions are in ticks of 100 ns, so dividing by 10000 gives milliseconds for the
            ' Date arithmetic.
            durationTime = durationTime.AddMilliseconds(duration / 10000)
            durationText = durationTime.ToString("mm:ss.ff")
            If currentSpeed = 0 Then durationText = "--:--.--"
            eventsLabel = eventsLabel & "   " & (clipIndex + 1).ToString("00") & "/" & clipCount.ToString("00") & " Clips   " & label & durationText
            clipLabel = _session.GetEventListName(clip.ListIndex)
            Dim inTime As New Date
            Dim outTime As New Date
            ' The in offset is positive after the in point. The out offset counts down to clip.EndPoint.
            Dim inOffset As Long = CLng((position - clip.InPoint) / 10000)
            Dim inSign As String = "+"
            If inOffset < 0 Then
                inOffset = -inOffset
                inSign = "-"
            End If
            Dim outOffset As Long = CLng((clip.EndPoint - position) / 10000)
            Dim outSign As String = "-"
            If outOffset < 0 Then
                outOffset = -outOffset
                outSign = "+"
            End If
            inTime = inTime.AddMilliseconds(inOffset)
            outTime = outTime.AddMilliseconds(outOffset)
            ' An out point of Long.MaxValue marks an open clip, so the out offset is shown as
            ' dashes.
            If clip.OutPoint = Long.MaxValue Then
                clipInfo = clipLabel & "   IN: " & inSign & inTime.ToString("mm:ss.ff") & "     OUT: ---:--.--"
            Else
                clipInfo = clipLabel & "   IN: " & inSign & inTime.ToString("mm:ss.ff") & "     OUT: " & outSign & outTime.ToString("mm:ss.ff")
            End If
        End If
        If m_RenderState.EventsPlaying() Then timeText = durationText & "   " & speedText Else timeText = timecode & "   " & speedText
        Dim remainingMs As Long = 0
        ' The remaining milliseconds are reported only when there is some progress.
        If progress > 0 And remaining >= 0 Then remainingMs = CLng(remaining / 10000)
        Dim lineText As String = "TC   " & timecode & "     " & speedText
        _timecodeText = timeText
        _timecodeLine = lineText
        _clipInfoText = clipInfo
        _eventsText = eventsLabel
        _clipProgress = progress
        _clipName = clipLabel
        ' The event carries the progress in Speed, the remaining ticks in Duration, the remaining
        ' milliseconds in Position and the timecode text in Name.
        Dim args As New ReplayEventArgs(ReplayChange.b)
        args.Time = _displayPosition
        args.Speed = progress
        args.Duration = remaining
        args.Position = remainingMs
        args.Name = _timecodeText
        args.Clip = clip
        args.Text = clipLabel
        [RaiseEvent](args)
    End Sub

    Public ReadOnly Property ClipDuration As Single
        Get
            Return _clipProgress
        End Get
    End Property

    Public ReadOnly Property EventsText As Object
        Get
            ' Each text property returns an empty string for a follower so only the leading
            ' channel shows texts.
            If _linkedTo IsNot Nothing Then Return ""
            Return _eventsText
        End Get
    End Property

    Public ReadOnly Property TimecodeText As Object
        Get
            If _linkedTo IsNot Nothing Then Return ""
            Return _timecodeText
        End Get
    End Property

    Public ReadOnly Property TimecodeLine As Object
        Get
            If _linkedTo IsNot Nothing Then Return ""
            Return _timecodeLine
        End Get
    End Property

    Public ReadOnly Property ClipInfoText As Object
        Get
            If _linkedTo IsNot Nothing Then Return ""
            Return _clipInfoText
        End Get
    End Property

    Public Sub SaveState(control As ReplayControl)
        UpdateDisplay(_position)
        ' A control on another list index is moved to this channel's index; one already there has
        ' the selected clips marked instead.
        If control.SelectedChannelIndex <> _selectedIndex Then control.SelectIndex(_selectedIndex, True) Else control.SelectItems(_selectedClips)
        control.IsLocked = _reverse
        control.IsLocked2 = _playing
        control.EventsPlaying = m_RenderState.EventsPlaying()
        control.ChannelMode = _recorder.ChannelMode
        control.LoopChecked = m_RenderState.Looping
        ' Both channels' angles are written, whichever channel saves its state.
        control(0) = _recorder.FirstChannel.Angle
        control(1) = _recorder.SecondChannel.Angle
    End Sub

    Public ReadOnly Property Speed As Double
        Get
            Return _speed
        End Get
    End Property

    ''' <summary>
    ''' Set up the video and audio readers for every camera
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CreateReaders()
        Dim previousRGB As IntPtr = IntPtr.Zero
        Dim pcmReader As PcmSegmentReader
        Dim codecReader As CodecSegmentReader
        For x = 0 To _cameraCount - 1
            ' From the second camera on, PCM video readers and the sync video reader get the
            ' decoder handle of reader 0; the first reader gets IntPtr.Zero.
            If _videoReaders(0) IsNot Nothing AndAlso TypeOf _videoReaders(0) Is PcmSegmentReader Then
                pcmReader = DirectCast(_videoReaders(0), PcmSegmentReader)
                previousRGB = pcmReader.DecoderHandle
            End If
            If _recorder.Session.Format.FileFormat = calneRel.Replay.ReplayFileFormat.VMXAVI Then
                _videoReaders(x) = New CodecSegmentReader(_recorder, _session(x), _session.Format.FrameRate, False)
                ' Audio readers are built with a step of 100000 ticks, the same step the audio
                ' loops in this class advance by.
                _audioReaders(x) = New CodecSegmentReader(_recorder, _session(x), 100000, True)
            Else
                _videoReaders(x) = New PcmSegmentReader(_recorder, _session(x), _session.Format.FrameRate, False, x, previousRGB)
                _audioReaders(x) = New PcmSegmentReader(_recorder, _session(x), 100000, True, x, IntPtr.Zero)
            End If
        Next
        If _recorder.Session.Format.FileFormat = calneRel.Replay.ReplayFileFormat.VMXAVI Then
            _syncVideoReader = New CodecSegmentReader(_recorder, _session(0), _session.Format.FrameRate, False)
            _syncAudioReader = New CodecSegmentReader(_recorder, _session(0), 100000, True)
            _blockSize = 7680
            _alphaEnabled = _session.SourcePreviews
            codecReader = DirectCast(_syncVideoReader, CodecSegmentReader)
            ' The composite frame comes from the sync video reader and starts black before other
            ' angles are copied into it.
            _compositeFrame = codecReader.NewFrame(_session.Format.FrameSize)
            CodecHelpers.FillBlack(_compositeFrame.Pointer, _compositeFrame.Width)
        Else
            _syncVideoReader = New PcmSegmentReader(_recorder, _session(0), _session.Format.FrameRate, False, 0, previousRGB)
            _syncAudioReader = New PcmSegmentReader(_recorder, _session(0), 100000, True, 0, IntPtr.Zero)
            _blockSize = 1920
            _alphaEnabled = False
            _compositeFrame = Nothing
        End If
    End Sub

    Public Sub UpdateAlphaFlag()
        ' Other formats keep alpha off, as set in CreateReaders.
        If _recorder.Session.Format.FileFormat = calneRel.Replay.ReplayFileFormat.VMXAVI Then _alphaEnabled = _session.SourcePreviews
    End Sub

    Friend Function GetTimeAt(position As Long) As Date
        Return _videoReaders(_activeStreamIndex).GetTimeAt(position)
    End Function

    Friend Function GetStreamEnd() As Long
        ' One frame past the latest reader end.
        Return GetLatestEnd(_videoReaders) + _session.Format.FrameRate
    End Function

    Public ReadOnly Property StreamLength As Long
        Get
            ' Two frames before the latest reader end.
            Return GetLatestEnd(_videoReaders) - _session.Format.FrameRate * 2
        End Get
    End Property

    Public ReadOnly Property DisplayTime As Date
        Get
            Return _videoReaders(_activeStreamIndex).GetTimeAt(_displayPosition)
        End Get
    End Property

    Public Sub ReleaseBuffer(index As Integer, buffer As SegmentInfo)
        ' Each reader whose current segment is this buffer, matched by reference, closes it; the
        ' others keep theirs.
        If Object.ReferenceEquals(buffer, _videoReaders(index).CurrentSegment) Then _videoReaders(index).CloseSegment()
        If Object.ReferenceEquals(buffer, _audioReaders(index).CurrentSegment) Then _audioReaders(index).CloseSegment()
        If Object.ReferenceEquals(buffer, _syncVideoReader.CurrentSegment) Then _syncVideoReader.CloseSegment()
        If Object.ReferenceEquals(buffer, _syncAudioReader.CurrentSegment) Then _syncAudioReader.CloseSegment()
    End Sub

    Public Sub ReleaseAllStreams()
        For x = 0 To 8
            If _videoReaders(x) IsNot Nothing Then
                _videoReaders(x).CloseSegment()
                _videoReaders(x).AssignSegment(Nothing)
            End If
            If _audioReaders(x) IsNot Nothing Then
                _audioReaders(x).CloseSegment()
                _audioReaders(x).AssignSegment(Nothing)
            End If
            If _syncAudioReader IsNot Nothing Then
                _syncAudioReader.CloseSegment()
                _syncAudioReader.AssignSegment(Nothing)
            End If
            If _syncVideoReader IsNot Nothing Then
                _syncVideoReader.CloseSegment()
                _syncVideoReader.AssignSegment(Nothing)
            End If
        Next
    End Sub

    Public Function CreateClipAt(index As Integer, atEnd As Boolean, cameraAngle As Integer) As ChannelInfo
        ' An end clip starts from the latest reader end rather than the current position.
        If atEnd Then Return CreateClip(index, atEnd, GetLatestEnd(_videoReaders), cameraAngle)
        Return CreateClip(index, atEnd, _position, cameraAngle)
    End Function

    Private Function CreateClip(index As Integer, atEnd As Boolean, position As Long, cameraAngle As Integer) As ChannelInfo
        Dim clip As New ChannelInfo
        ' While a clip is pending, the same clip is reused: its in point moves, another camera is
        ' marked, and it is not added to the events again.
        If _pendingClip IsNot Nothing Then clip = _pendingClip
        ' Pre-roll is rounded down to whole frames: 3 with a frame rate value of 333667 gives
        ' 30000000 \ 333667 = 89 frames, or 29696363 ticks.
        Dim preRoll As Integer = (_session.PreRoll * 10000000) \ _session.Format.FrameRate
        preRoll = preRoll * _session.Format.FrameRate
        clip.InPoint = position - preRoll
        If clip.InPoint < 0 Then clip.InPoint = 0
        clip.OutPoint = Long.MaxValue
        clip.Cameras(cameraAngle) = True
        If Not Object.ReferenceEquals(_pendingClip, clip) Then
            _session.Events.Add(index, clip, _session.SortEvents)
            _pendingClip = clip
            _pendingAtEnd = atEnd
            _pendingIndex = index
        End If
        Return clip
    End Function

    Public ReadOnly Property IsPendingAtEnd As Boolean
        Get
            Return _pendingAtEnd
        End Get
    End Property

    Public Function FinishPendingClip() As ChannelInfo
        Dim clip As ChannelInfo = Nothing
        If _pendingClip IsNot Nothing Then
            Dim position As Long = _position
            ' The out point is the current position, or the latest reader end for an end clip,
            ' plus post-roll rounded down to whole frames as pre-roll is.
            If _pendingAtEnd Then position = GetLatestEnd(_videoReaders)
            Dim postRoll As Integer = (_session.PostRoll * 10000000) \ _session.Format.FrameRate
            postRoll = postRoll * _session.Format.FrameRate
            position += postRoll
            ' When that point is not after the in point the two are swapped, so in never follows
            ' out: in 5000000 and a point of 4000000 give in 4000000, out 5000000.
            If position > _pendingClip.InPoint Then
                _pendingClip.OutPoint = position
            Else
                _pendingClip.OutPoint = _pendingClip.InPoint
                _pendingClip.InPoint = position
            End If
            clip = _pendingClip
            _pendingClip = Nothing
        End If
        Return clip
    End Function

    Public Sub CancelPendingClip()
        If _pendingClip IsNot Nothing Then
            _session.Events.Remove(_pendingIndex, _pendingClip)
            RemoveClip(_pendingClip)
            _pendingClip = Nothing
        End If
    End Sub

    Public Function CreateClipOffset(index As Integer, atEnd As Boolean, offset As Long, cameraAngle As Integer) As ChannelInfo
        ' The offset is rounded down to whole frames: 1000000 with a frame rate value of 400000
        ' becomes 800000.
        Dim frames As Long = offset \ _session.Format.FrameRate
        offset = frames * _session.Format.FrameRate
        Dim clip As ChannelInfo = Nothing
        If atEnd Then clip = CreateClip(index, True, GetLatestEnd(_videoReaders) - offset, cameraAngle) Else clip = CreateClip(index, False, _position - offset, cameraAngle)
        ' The clip is closed right away, so its out point comes from the current position or the
        ' latest end plus post-roll, not from the offset.
        FinishPendingClip()
        Return clip
    End Function

    ''' <summary>
    ''' Read the next video frames and audio blocks for the given angles
    ''' </summary>
    ''' <remarks></remarks>
    Public Function BuildAudioFrame(primary As Integer, secondary As Integer, audioSource As calneRel.Replay.ReplayAudioSource) As LastFrame
        Dim backward As Boolean = _reverse
        ' If either read position falls behind the oldest segment, both restart there.
        If _videoPosition < _recorder.OldestSegmentTicks Or _audioPosition < _recorder.OldestSegmentTicks Then
            _videoPosition = _recorder.OldestSegmentTicks
            _audioPosition = _recorder.OldestSegmentTicks
        End If
        Dim frame As New LastFrame
        Dim primaryReady As Boolean = False
        Dim secondaryReady As Boolean = False
        Dim angleReady(7) As Boolean
        Dim audioEnd As Long = 0
        ' The frame starts with the read positions and angles; Time is later replaced by a decoded
        ' timestamp.
        frame.Time = _videoPosition
        frame.Offset = _audioPosition
        frame.Count = primary
        frame.Index = secondary
        ' All begin reads are issued before the matching end reads, so several readers are in
        ' flight at once.
        primaryReady = BeginFrameRead(primary, _videoPosition, backward, False)
        If _syncEnabled Then
            secondaryReady = BeginRead(_syncVideoReader, _syncVideoPosition, backward, False)
        ElseIf secondary <> primary Then
            secondaryReady = BeginFrameRead(secondary, _videoPosition, backward, False)
        End If
        ' With alpha on, every other existing reader is read as a preview at the same position.
        If _alphaEnabled Then
            For x = 0 To angleReady.Length - 1
                If _videoReaders(x) IsNot Nothing AndAlso (Not (x = primary) And Not (x = secondary)) Then angleReady(x) = BeginRead(_videoReaders(x), _videoPosition, backward, True)
            Next
        End If
        If primaryReady Then
            frame.Current = GetFrameAt(primary)
            If frame.Current IsNot Nothing Then frame.Time = frame.Current.Timestamp
            _activeStreamIndex = primary
        End If
        Dim readyFrame As FrameInfo
        ' Ready preview frames are copied into the composite frame, which takes the timestamp of
        ' the last one copied.
        If _alphaEnabled Then
            For x = 0 To angleReady.Length - 1
                If _videoReaders(x) IsNot Nothing AndAlso angleReady(x) Then
                    readyFrame = EndRead(_videoReaders(x))
                    If readyFrame IsNot Nothing Then
                        _compositeFrame.Timestamp = readyFrame.Timestamp
                        CopyFrameRows(readyFrame, _compositeFrame, x)
                    End If
                End If
            Next
            frame.Next = _compositeFrame
        End If
        ' Audio is read up to one frame ahead of the video position, or one frame behind when
        ' reading backward.
        audioEnd = _videoPosition + _session.Format.FrameRate
        If backward Then audioEnd = _videoPosition - _session.Format.FrameRate
        Dim audioIndex As Integer = _session.GetAudioReaderIndex(audioSource, primary)
        frame.Forward = ReadAudioBlocks(_audioReaders(audioIndex), _audioPosition, audioEnd, backward)
        ' The audio position follows the timestamp of the first block read.
        If frame.Forward IsNot Nothing AndAlso frame.Forward.Length > 0 Then _audioPosition = frame.Forward(0).Timestamp
        If secondaryReady Then
            If _syncEnabled Then
                frame.Previous = EndRead(_syncVideoReader)
                frame.Index = _syncAngle
                ' The sync position only snaps to the decoded timestamp when it is within one
                ' frame, so a far-off frame does not move it.
                If frame.Previous IsNot Nothing AndAlso Math.Abs(_syncVideoPosition - frame.Previous.Timestamp) <= _session.Format.FrameRate Then _syncVideoPosition = frame.Previous.Timestamp
            Else
                frame.Previous = GetFrameAt(secondary)
                If frame.Previous IsNot Nothing Then frame.Time = frame.Previous.Timestamp
            End If
        ElseIf primary = secondary And Not _syncEnabled Then
            frame.Previous = frame.Current
            frame.Index = frame.Count
        End If
        If _syncEnabled Then
            ' The sync audio window is one frame plus one 100000-tick block past the sync video
            ' position.
            audioEnd = _syncVideoPosition + _session.Format.FrameRate + 100000
            If backward Then audioEnd = _syncVideoPosition - _session.Format.FrameRate - 100000
            frame.Backward = ReadAudioBlocks(_syncAudioReader, _syncAudioPosition, audioEnd, backward)
            If frame.Backward IsNot Nothing AndAlso frame.Backward.Length > 0 Then _syncAudioPosition = frame.Backward(0).Timestamp
        End If
        ' The video position snaps to the decoded time only within one frame before it is
        ' advanced.
        If Math.Abs(_videoPosition - frame.Time) <= _session.Format.FrameRate Then _videoPosition = frame.Time
        AdvancePositions(_videoPosition, _audioPosition, backward)
        If _syncEnabled Then AdvancePositions(_syncVideoPosition, _syncAudioPosition, backward)
        Return frame
    End Function

    Private Sub CopyFrameRows(source As FrameInfo, target As FrameInfo, slot As Integer)
        For row = 0 To source.ImageSize.Height - 1
            Dim sourcePtr As New IntPtr(source.Pointer.ToInt64() + source.Height * row)
            Dim targetPtr As New IntPtr(target.Pointer.ToInt64() + source.Height * slot + target.Height * row)
            NativeMethods.RtlMoveMemory(targetPtr, sourcePtr, CUInt(source.Height))
        Next
    End Sub

    Public Property PlaybackRate As Integer
        Get
            Return _framesPerStep
        End Get
        Set(value As Integer)
            If value < 1 Then value = 1
            If value > 30 Then value = 30
            _framesPerStep = value
        End Set
    End Property

    ''' <summary>
    ''' Video moves by the step size in frames, then audio moves in 100000-tick blocks until it is
    ''' strictly past the video. Forward from 0 with a 400000-tick frame and step 1: video becomes
    ''' 400000 and audio 500000.
    ''' </summary>
    Private Sub AdvancePositions(ByRef videoPosition As Long, ByRef audioPosition As Long, backward As Boolean)
        If backward Then
            videoPosition = videoPosition - _session.Format.FrameRate * _framesPerStep
            Do While audioPosition >= videoPosition
                audioPosition = audioPosition - 100000
            Loop
        Else
            videoPosition = videoPosition + _session.Format.FrameRate * _framesPerStep
            Do While audioPosition <= videoPosition
                audioPosition = audioPosition + 100000
            Loop
        End If
    End Sub

    ''' <summary>
    ''' Reads blocks from position through endPosition inclusive, using silence where no sample
    ''' exists and stopping when neither is available. Backward blocks are reversed before they are
    ''' stored; an empty read returns Nothing.
    ''' </summary>
    Private Function ReadAudioBlocks(reader As SegmentReader, position As Long, endPosition As Long, backward As Boolean) As Block()
        Dim blocks As New List(Of Block)
        If backward Then
            Do While position >= endPosition
                Dim sample As Block = reader.ReadSample(position, True)
                If sample Is Nothing Then sample = reader.ReadSilence(position)
                If sample Is Nothing Then Exit Do
                ReverseBlocks(sample.Data, sample.Index, sample.Stride, sample.Level)
                blocks.Add(sample)
                ' The next position comes from where the reader ended up, one block on, not from
                ' the requested position.
                position = reader.CurrentPosition - 100000
            Loop
        Else
            Do While position <= endPosition
                Dim sample As Block = reader.ReadSample(position, False)
                If sample Is Nothing Then sample = reader.ReadSilence(position)
                If sample Is Nothing Then Exit Do
                blocks.Add(sample)
                position = reader.CurrentPosition + 100000
            Loop
        End If
        If blocks.Count > 0 Then Return blocks.ToArray
        Return Nothing
    End Function

    Public Function GetFrameAt(index As Integer) As FrameInfo
        Return EndRead(_videoReaders(index))
    End Function

    Public Function BeginFrameRead(index As Integer, position As Long, backward As Boolean, preview As Boolean) As Boolean
        Return BeginRead(_videoReaders(index), position, backward, preview)
    End Function

    Public Function ReadSampleAt(index As Integer, backward As Boolean) As Block
        Return _audioReaders(index).ReadSample(_audioPosition, backward)
    End Function

    Private Function BeginRead(reader As SegmentReader, position As Long, backward As Boolean, preview As Boolean) As Boolean
        Return reader.BeginReadFrame(position, backward, preview)
    End Function

    Private Function EndRead(reader As SegmentReader) As FrameInfo
        Return reader.EndReadFrame()
    End Function

    Private Function ReadSyncSample(position As Long, backward As Boolean) As Block
        Return _syncAudioReader.ReadSample(position, backward)
    End Function

    Public Sub EnableSync(cameraAngle As Integer, audioSource As calneRel.Replay.ReplayAudioSource, position As Long)
        ' The sync readers are pointed at the chosen camera and audio source before sync is
        ' switched on.
        _syncVideoReader.SegmentLength(_session(cameraAngle))
        Dim audioIndex As Integer = _session.GetAudioReaderIndex(audioSource, cameraAngle)
        _syncAudioReader.SegmentLength(_session(audioIndex))
        _syncVideoPosition = position
        _syncAudioPosition = position
        _syncAngle = cameraAngle
        _syncEnabled = True
    End Sub

    Public ReadOnly Property DisplayPosition As Long
        Get
            Return _displayPosition
        End Get
    End Property

    Public Sub DisableSync()
        _syncEnabled = False
    End Sub

    Public Sub ResetRendererPlaying()
        ResetRenderer(_playing)
    End Sub

    Private Sub ReverseBlocks(ByRef data As Byte(), length As Integer, stride As Integer, level As Integer)
        If data IsNot Nothing Then
            ' Reverses the order of fixed-size chunks of stride / 8 times level bytes: stride 16
            ' and level 2 give 4-byte chunks, so in 12 bytes the chunks at 0, 4 and 8 move to 8, 4
            ' and 0. The reversed array replaces the caller's array.
            Dim chunk As Integer = CInt(stride / 8 * level)
            Dim target As Integer
            Dim reversed(length - 1) As Byte
            target = length - chunk
            For offset = 0 To length - 1 Step chunk
                System.Buffer.BlockCopy(data, offset, reversed, target, chunk)
                target -= chunk
            Next
            data = reversed
        End If
    End Sub

    Protected Overrides Sub DisposeInternal(ByVal disposing As Boolean)
        If _videoReaders IsNot Nothing Then
            ' Each reader array is disposed from the highest index down.
            Array.Reverse(_videoReaders)
            For Each reader In _videoReaders
                If reader IsNot Nothing Then reader.Dispose()
            Next
            _videoReaders = Nothing
        End If
        If _syncVideoReader IsNot Nothing Then
            _syncVideoReader.Dispose()
            _syncVideoReader = Nothing
        End If
        If _syncAudioReader IsNot Nothing Then
            _syncAudioReader.Dispose()
            _syncAudioReader = Nothing
        End If
        If _audioReaders IsNot Nothing Then
            Array.Reverse(_audioReaders)
            For Each reader In _audioReaders
                If reader IsNot Nothing Then reader.Dispose()
            Next
            _audioReaders = Nothing
        End If
        If _decoder IsNot Nothing Then
            _decoder.Dispose()
            _decoder = Nothing
        End If
        If _outputTexture IsNot Nothing Then
            ' The output texture is handed to AppHost.ReleaseAfterFrame instead of being disposed
            ' here.
            AppHost.ReleaseAfterFrame(_outputTexture)
            _outputTexture = Nothing
        End If

        If _dataStream IsNot Nothing Then
            _dataStream.Dispose()
            _dataStream = Nothing
        End If

        If _compositeFrame IsNot Nothing Then
            ' The composite frame memory is freed with FreeHGlobal and its pointer cleared so it
            ' is not freed twice.
            If _compositeFrame.Pointer <> IntPtr.Zero Then
                System.Runtime.InteropServices.Marshal.FreeHGlobal(_compositeFrame.Pointer)
                _compositeFrame.Pointer = IntPtr.Zero
            End If
            _compositeFrame = Nothing
        End If

        MyBase.DisposeInternal(disposing)
    End Sub

End Class
