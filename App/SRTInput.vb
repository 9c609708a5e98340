' Receives one SRT stream as a program input, turning its decoded video frames into render
' textures and its audio samples into an audio engine. The constructor checks the platform and
' settings and sets up a transparent placeholder texture and the audio engine. It then queues
' Start on the thread pool, which creates the SRTSendReceive; assigning it to the WithEvents field
' attaches the frame, sample, data and error handlers. FrameArrived rebuilds the texture buffer
' whenever codec, format, display rectangle or frame duration changes. Generic4 frames go to the
' renderer as D3D9 surfaces, each kept alive in _decodedFrames until ReleaseFrame. _receiverLock
' orders Start against DisposeEnd.
Imports System.Net
Imports SlimDX.Direct3D9
Imports calneRel
Imports zaldeTix

Friend Class SrtInput
    Inherits EmptyVideoSource
    Implements IDataSource, IStatisticsSource, ID3D9FrameOwner

#Region "Properties"

    ''' <summary>
    ''' WithEvents field: assigning an instance attaches the Handles Receiver.* methods below, and
    ''' setting it to Nothing detaches them.
    ''' </summary>
    Private WithEvents Receiver As SRTSendReceive

    ''' <summary>
    ''' Returns the codec recorded at the last texture rebuild, so it stays unknown until a frame in
    ''' a supported format has arrived.
    ''' </summary>
    Public Function CodecName() As String
        Return _videoCodec.ToString()
    End Function

    Private AudioEngine As vMixAudioEngineInputSource
    ''' <summary>
    ''' Current texture target; Nothing until the first supported frame, which is why Width, Height,
    ''' Pitch and Depth fall back to 0.
    ''' </summary>
    Private _textureBuffer As vMix2DTextureFromBuffer

    ''' <summary>
    ''' Cached codec, format, rectangle and frame rate from the last rebuild; FrameArrived compares
    ''' each incoming frame against them to decide whether a new texture buffer is needed.
    ''' </summary>
    Private _videoCodec As TSCodec = TSCodec.unknown
    Private _VideoFormat As VCVideoFormat
    Private _SourceRectangle As VCRectangle
    Private _lastfps As VideoFormatItem
    Private _lastSampleRate As Integer
    Private _lastChannels As Integer
    ''' <summary>
    ''' Reused 1 MiB scratch buffer for audio; it holds up to 262144 float samples across all
    ''' channels per callback.
    ''' </summary>
    Private _audioBuffer() As Byte = New Byte(1024 * 1024 - 1) {}
    ''' <summary>
    ''' Keyed by the locked surface pointer; each entry holds an AddRef'd decoded frame until
    ''' ReleaseFrame finds the same pointer through Surface.ComPointer and removes it.
    ''' </summary>
    Private _decodedFrames As New Dictionary(Of IntPtr, VCFrame)
    Private _streamType As calneRel.StreamType
    Private _port As Integer
    Private _latency As Integer
    Private _passPhrase As String
    Private _useDevice As Boolean
    Private _bandwidth As Long
    Private _keyLength As Integer
    Private _streamId As String
    ''' <summary>
    ''' Set by ThreadException and cleared when a frame completes FrameArrived, so StatusText shows
    ''' an error only until video flows again.
    ''' </summary>
    Private _lastError As VCExceptionEventArgs
    Private ReadOnly _receiverLock As New Object()

#End Region

    ''' <summary>
    ''' The platform checks throw before an ID, texture or audio engine is set up, so a rejected
    ''' input leaves nothing to release.
    ''' </summary>
    Public Sub New(ByVal id As Guid, ByVal srtStreamType As calneRel.StreamType, ByVal hostname As String, ByVal portNumber As Integer, ByVal latencyMS As Integer, ByVal bandwidthBps As Long, ByVal passPhraseText As String, ByVal keyLengthBytes As Integer, ByVal streamIdText As String, ByVal hardwareEncoder As Boolean)
        MyBase.New()

        ' Startup the worker engine
        AppHost.Engine.Startup()

        If Not PointerMath.Is64Bit() Then
            Throw New VMIXException(VMIXError.FEATURE_64BIT_REQUIRED, "SRTInput", Nothing)
        End If

        If Not BrowserLauncher.IsWindows10() Then
            Throw New VMIXException(VMIXError.WINDOWS_10_REQUIRED, "SRTInput", Nothing)
        End If

        ' capture is True, so ValidateSettings skips the encoder and channel checks, and passing
        ' Nothing as the quality is allowed. Port and latency are converted to strings only to be
        ' parsed again there.
        SrtManager.ValidateSettings(SrtManager.ToSrtType(srtStreamType), Nothing, AudioChannelType.Master, passPhraseText, hostname, CStr(portNumber), CStr(latencyMS), hardwareEncoder, True)

        ' Set the ID of this input to the given one
        AssignID(id)

        ' 32x32 transparent placeholder shown until FrameArrived builds a real texture and
        ' releases this one.
        vTextures(0) = AppState.Host.CreateColorTexture(System.Drawing.Color.Transparent)
        _UpdateDimensions(32, 32)

        ' Create new audio engine for the input
        AudioEngine = New vMixAudioEngineInputSource(AppState.ProgramSound.ChannelType, "SRT", CInt(BrowserLauncher.GetSampleRate(AppState.Host.AudioSettings)))
        Audio = AudioEngine

        ' Setup default panel
        _SetupDefaultPanel()

        ' A listener binds to ListenAddress and ignores the hostname; clearing it makes the
        ' caption, e.g. "SRT  9000", show only the port.
        If srtStreamType = calneRel.StreamType.SRTListener Then hostname = ""

        ' Set the caption
        Caption = "SRT " + hostname + " " + portNumber.ToString()

        ' Start gets its own copies of the arguments, so the fields assigned below are for the
        ' read-only properties, not for the worker thread.
        SetupStart(False)

        ' Start the stream by calling the Start method in a new thread
        vMixThreadPool.QueueWorkItem(Sub() Start(srtStreamType, hostname, portNumber, latencyMS, bandwidthBps, passPhraseText, keyLengthBytes, streamIdText, hardwareEncoder))

        ' Make sure the type has the right value
        Me.Type = VideoType.SRT
        _streamType = srtStreamType
        _port = portNumber
        Me.SRTHostname = hostname
        _latency = latencyMS
        _passPhrase = passPhraseText
        _useDevice = hardwareEncoder
        _bandwidth = bandwidthBps
        _keyLength = keyLengthBytes
        _streamId = streamIdText

        If InputSettings.GetAspectRatio() <> MasterSettings.GetAspectRatio() Then AspectRatioHelper.Apply()

        Me.Muted = True

        ' Sets the state to Running; FrameArrived drops every frame until this has happened.
        StartVideo()

        _InitializeStats()
        _UpdateExtRec()
    End Sub

    Public Overrides Sub SetupPanel(ByVal p As Panel)
        If Me.PanelControl IsNot Nothing Then Me.SetupPanelControl(p)
        MyBase.SetupPanel(p)
    End Sub

    Public ReadOnly Property StreamType As calneRel.StreamType
        Get
            Return _streamType
        End Get
    End Property

    Public ReadOnly Property Port As Integer
        Get
            Return _port
        End Get
    End Property

    Public ReadOnly Property Latency As Integer
        Get
            Return _latency
        End Get
    End Property

    Public ReadOnly Property KeyLength As Integer
        Get
            Return _keyLength
        End Get
    End Property

    Public ReadOnly Property PassPhrase As String
        Get
            Return _passPhrase
        End Get
    End Property

    Public ReadOnly Property UseDevice As Boolean
        Get
            Return _useDevice
        End Get
    End Property

    Public ReadOnly Property Bandwidth As Long
        Get
            Return _bandwidth
        End Get
    End Property

    Public Overrides ReadOnly Property FrameRate As VideoFormatItem
        Get
            If _lastfps IsNot Nothing Then Return _lastfps
            Return MyBase.FrameRate
        End Get
    End Property

    Public ReadOnly Property StreamId As String
        Get
            Return _streamId
        End Get
    End Property

    ''' <summary>
    ''' Runs on a thread-pool thread. Endpoint resolution and receiver creation happen outside the
    ''' lock; the lock only covers the disposal check and the assignment, so DisposeEnd cannot run
    ''' between them.
    ''' </summary>
    Private Sub Start(ByVal srtStreamType As calneRel.StreamType, ByVal hostname As String, ByVal portNumber As Integer, ByVal latencyMS As Integer, ByVal bandwidthBps As Long, ByVal passPhraseText As String, ByVal keyLengthBytes As Integer, ByVal streamIdText As String, ByVal hardwareEncoder As Boolean)
        Dim device As VCDevice
        Dim localEP, remoteEP As IPEndPoint
        Dim connectionType As SRTConnectionType = SrtManager.ToConnectionType(srtStreamType)
        localEP = Nothing
        remoteEP = Nothing
        SrtManager.ResolveEndPoints(connectionType, hostname, portNumber, localEP, remoteEP)
        device = Nothing
        ' A device is passed only when hardware decoding is requested; otherwise it stays Nothing.
        If hardwareEncoder Then device = AppState.Channel.GetDevice()
        ' Only a caller sends a stream ID; for listener and rendezvous it is blanked.
        If connectionType <> SRTConnectionType.Caller Then streamIdText = ""
        Dim created As SRTSendReceive = SRT.CreateInstance(connectionType, localEP, remoteEP, latencyMS, passPhraseText, keyLengthBytes, streamIdText, True, bandwidthBps, device)
        SyncLock _receiverLock
            ' If disposal already ran, DisposeEnd saw Receiver as Nothing, so the freshly created
            ' instance must be disposed here or it would never be.
            If m_Disposed Then
                created.Dispose()
                Return
            End If
            Receiver = created
            ' Called after the WithEvents assignment, so the handlers are already attached when
            ' data is enabled.
            Receiver.SetDataEnabled(True)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Under the same lock as Start. Setting Receiver to Nothing also detaches every event handler
    ''' before the base disposal continues.
    ''' </summary>
    Protected Overrides Sub DisposeEnd()
        SyncLock _receiverLock
            If Receiver IsNot Nothing Then
                Receiver.Dispose()
                Receiver = Nothing
            End If
        End SyncLock
        MyBase.DisposeEnd()
    End Sub

#Region "Delegates"

    ''' <summary>
    ''' Raw stream data is forwarded to registered sinks with its timestamp; nothing is written when
    ''' no sink registry exists.
    ''' </summary>
    Private Sub _Receiver_DataArrived(sender As Object, e As DataArrivedEventArgs) Handles Receiver.DataArrived
        If Me.Sinks IsNot Nothing Then Me.Sinks.Write(e.Data, e.Length, e.Timestamp)
    End Sub

    Private Sub Member_FrameArrived(ByVal sender As Object, ByVal e As FrameArrivedEventArgs) Handles Receiver.FrameArrived

        If _State <> calneRel.PlaybackState.Running Then Exit Sub

        ' Get the video info
        Dim videoInfo As VCVideoInfo = CType(e.Frame.Info, VCVideoInfo)

        ' Get the frame buffer
        Dim xbuffer As VCBuffer = e.Frame.GetBuffer(0)

        ' Calculate the sourcesize
        Dim sourceSize As New System.Drawing.Size(videoInfo.DisplayRectangle.Width, videoInfo.DisplayRectangle.Height)

        ' Get the frame rate
        Dim frameRate As VideoFormatItem = Nothing

        ' Intervals up to 100000, including 0, are treated as unusable, and the host timing's
        ' frame rate is used instead of deriving one.
        If videoInfo.Interval = 0 Or videoInfo.Interval <= 100000 Then
            frameRate = AppState.Host.Timing.GetFrameRate()
        Else
            frameRate = VideoFormatItem.FromInterval(videoInfo.Interval, False)
        End If

        ' Get the video codec type
        Dim currentCodec As TSCodec = TSCodec.unknown
        ' Local copy, because DisposeEnd may set Receiver to Nothing on another thread between the
        ' check and the call.
        Dim rx As SRTSendReceive = Receiver
        If rx IsNot Nothing Then
            currentCodec = rx.GetCurrentVideoCodec()
        End If

        ' Check for the updated texture
        Dim ic As Boolean = _videoCodec <> currentCodec Or _VideoFormat <> videoInfo.Format Or _SourceRectangle <> videoInfo.DisplayRectangle
        ic = ic Or _lastfps Is Nothing OrElse _lastfps.Duration <> frameRate.Duration
        If (ic) Then
            Dim oldBuffer As vMix2DTextureFromBuffer = _textureBuffer
            Dim oldTexture As vMixTexture = vTextures(0)
            Dim mediaFormat As SampleFormat = Nothing
            Dim offscreenWidth As Integer = 0
            ' Only Generic4 (decoded as HEVC) and H264 produce a media format. For any other
            ' format no texture is built, yet the caches below are still updated, so it is not
            ' re-examined on every frame.
            Select Case videoInfo.Format
                Case VCVideoFormat.Generic4 : mediaFormat = SampleFormat.HEVC
                Case VCVideoFormat.H264
                    mediaFormat = SampleFormat.H264
                    If videoInfo.Size.Height > videoInfo.DisplayRectangle.Height Then
                        ' Bytes to skip for coded rows below the display area: extra rows times
                        ' stride. For example, Size.Height 1088, display height 1080 and stride
                        ' 1920 give 8 × 1920 = 15360.
                        offscreenWidth = (videoInfo.Size.Height - videoInfo.DisplayRectangle.Height) * videoInfo.GetBufferStride(0)
                    End If
            End Select

            If mediaFormat IsNot Nothing Then
                ' Set before _TextureHasChanged is called, because that override reads _videoCodec
                ' to choose the offscreen format.
                _videoCodec = currentCodec
                _textureBuffer = New vMix2DTextureFromBuffer(AppState.Host, frameRate, sourceSize, DeinterlaceType.None, VideoShader,
                                                mediaFormat.MediaType, videoInfo.GetBufferStride(0))
                ' The source rectangle is the display area inside the decoded buffer, and the
                ' destination is the full texture at the origin.
                _textureBuffer.Texture.SetRectangles(New System.Drawing.Rectangle(videoInfo.DisplayRectangle.X, videoInfo.DisplayRectangle.Y,
                                        videoInfo.DisplayRectangle.Width, videoInfo.DisplayRectangle.Height), New System.Drawing.Rectangle(0, 0,
                                        sourceSize.Width, sourceSize.Height))

                If offscreenWidth > 0 Then
                    _textureBuffer.Texture.Buffer.SetWidthOffset(offscreenWidth)
                End If

                ' The new buffer is published before the old buffer and texture are handed to
                ' ReleaseAfterFrame, so a frame already using them can finish first.
                Alloc = _textureBuffer
                Me._TextureHasChanged(_textureBuffer.Texture.GPUTexture, mediaFormat.SlimDXFormat)

                If oldBuffer IsNot Nothing Then
                    AppHost.ReleaseAfterFrame(oldBuffer)
                End If

                If oldTexture IsNot Nothing Then
                    AppHost.ReleaseAfterFrame(oldTexture)
                End If

            End If

            _VideoFormat = videoInfo.Format
            _SourceRectangle = videoInfo.DisplayRectangle
            _lastfps = frameRate
        End If

        ' Make sure the allocation exists
        If (_textureBuffer IsNot Nothing) Then
            ' The buffer is unlocked in Finally even if queuing the frame throws.
            Dim bufferPtr As IntPtr = xbuffer.LockBuffer()
            Try
                If videoInfo.Format = VCVideoFormat.Generic4 Then
                    ' AddRef keeps the decoded frame alive after this handler returns; the
                    ' matching Release happens in ReleaseFrame once the renderer gives the surface
                    ' back.
                    e.Frame.AddRef() ' Released in ReleaseFrame
                    Dim xc As New vMixD3D9Frame(Surface.FromPointer(bufferPtr), sourceSize)
                    xc.SetOwner(Me)
                    SyncLock (_decodedFrames)
                        _decodedFrames.Add(bufferPtr, e.Frame)
                    End SyncLock

                    _textureBuffer.SetNextFrame(xc)

                Else
                    ' System-memory frames are copied with a time span from their timestamp to
                    ' timestamp plus one frame duration.
                    _textureBuffer.SetNextSysMemFrame(bufferPtr, e.Frame.Timestamp, e.Frame.Timestamp + frameRate.Duration)
                End If
            Finally
                xbuffer.UnlockBuffer()
            End Try
        End If

        _lastError = Nothing

    End Sub

    Protected Overrides Sub _TextureHasChanged(ByVal texture As vMixTexture, ByVal offscreenFormat As Format)
        ' For the HEVC_DirectCodec path the offscreen format is forced to B8G8R8A8, whatever
        ' format the caller passed.
        If Me._videoCodec = TSCodec.HEVC_DirectCodec Then offscreenFormat = CType(PixelFormats.B8G8R8A8, Format)
        MyBase._TextureHasChanged(texture, offscreenFormat)
    End Sub

    Public Overrides Sub StartVideo()
        _State = calneRel.PlaybackState.Running
    End Sub

    ''' <summary>
    ''' The format is reset whenever channel count or sample rate changes; both caches start at 0,
    ''' so the first packet always sets it.
    ''' </summary>
    Private Sub Member_SamplesArrived(ByVal sender As Object, ByVal e As SamplesArrivedEventArgs) Handles Receiver.SamplesArrived

        If Not _lastChannels = e.Samples.Channels Or Not _lastSampleRate = e.Samples.SampleRate Then
            AudioEngine.Caller.SetFormat(New AudioFormat(e.Samples.SampleRate, 32, e.Samples.Channels, AudioStreamSampleType.Float, AudioStreamChannelLayout.[Default]))
            _lastChannels = e.Samples.Channels
            _lastSampleRate = e.Samples.SampleRate
        End If

        ' Four bytes per 32-bit float sample; for example, 1024 samples per channel × 2 channels ×
        ' 4 = 8192 bytes copied into the scratch buffer.
        Dim byteLength As Integer = e.Samples.SamplesPerChannel * e.Samples.Channels * 4
        System.Buffer.BlockCopy(e.Samples.Samples, 0, _audioBuffer, 0, byteLength)

        AudioEngine.Caller.WriteSamples(_audioBuffer, byteLength, Audio, Audio.SampleTime)

        AudioEngine.Caller.Play()
    End Sub

    ''' <summary>
    ''' Errors from the receiver thread are only recorded and logged. StatusText reports them, and
    ''' the next good frame clears them.
    ''' </summary>
    Private Sub _Receiver_ThreadException(ByVal sender As Object, ByVal e As VCExceptionEventArgs) Handles Receiver.ThreadException
        _lastError = e
        VCLogging.WriteError(e.Exception, e.Source)
    End Sub

    ''' <summary>
    ''' Called when the renderer is done with a D3D9 surface queued by FrameArrived. It releases the
    ''' decoded frame, disposes the surface and removes the entry. Pointers not in the map are
    ''' ignored, so a second call for the same frame does nothing.
    ''' </summary>
    Public Sub ReleaseFrame(ByVal frame As vMixD3D9Frame) Implements ID3D9FrameOwner.ReleaseFrame
        If frame IsNot Nothing Then
            Dim rx As IntPtr = frame.Surface.ComPointer
            SyncLock (_decodedFrames)
                If (_decodedFrames.ContainsKey(rx)) Then
                    Dim decoded As VCFrame = _decodedFrames(rx)
                    decoded.Release()
                    frame.Surface.Dispose()
                    frame.SetOwner(Nothing)
                    _decodedFrames.Remove(rx)
                End If
            End SyncLock
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Empty override: no audio export wiring is done for this input, and the base implementation
    ''' is not called.
    ''' </summary>
    Protected Overrides Sub WireUpExportAudio()

    End Sub

    ''' <summary>
    ''' Empty override: no video export wiring is done for this input, and the base implementation
    ''' is not called.
    ''' </summary>
    Protected Overrides Sub WireUpExportVideo()

    End Sub

#Region "Data source"

    Public ReadOnly Property Owner As SinkRegistry
        Get
            Return Me.Sinks
        End Get
    End Property

    Private ReadOnly Property IDataSource_SourceType As DataSourceType Implements IDataSource.SourceType
        Get
            Return DataSourceType.Input
        End Get
    End Property

    Private ReadOnly Property IDataSource_Title As String Implements IDataSource.Title
        Get
            Return DisplayTitle
        End Get
    End Property

    Private ReadOnly Property IDataSource_UniqueID As String Implements IDataSource.UniqueID
        Get
            Return ID.ToString()
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing, so callers of Reset get no audio format from this source.
    ''' </summary>
    Public Function Reset() As AudioFormat Implements IDataSource.Reset
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns Nothing, so callers get no media description from this source.
    ''' </summary>
    Public Function GetMediaInfo() As VideoFormat Implements IDataSource.GetMediaInfo
        Return Nothing
    End Function

    Public ReadOnly Property Width As Integer
        Get
            If _textureBuffer IsNot Nothing Then
                Return _textureBuffer.Width
            Else
                Return 0
            End If
        End Get
    End Property

    Public ReadOnly Property Height As Integer
        Get
            If _textureBuffer IsNot Nothing Then
                Return _textureBuffer.Height
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' An error takes priority over the texture buffer's status; _lastError is read once into a
    ''' local because other threads write it.
    ''' </summary>
    Public ReadOnly Property StatusText As String
        Get
            Dim lastError As VCExceptionEventArgs = _lastError
            If lastError IsNot Nothing Then
                Return "Error: " + lastError.Exception.Message + ", " + lastError.Source
            ElseIf _textureBuffer IsNot Nothing Then
                Return _textureBuffer.StatusText
            Else
                Return ""
            End If
        End Get
    End Property

    Public ReadOnly Property Pitch As Integer
        Get
            If _textureBuffer IsNot Nothing Then
                Return _textureBuffer.Pitch
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Resets the texture buffer if one exists; IResettable.Reset delegates here.
    ''' </summary>
    Public Sub Refresh()
        If _textureBuffer IsNot Nothing Then _textureBuffer.Reset()
    End Sub

    Private Sub IResettable_Reset() Implements IResettable.Reset
        Me.Refresh()
    End Sub

    Public ReadOnly Property Depth As Integer
        Get
            If _textureBuffer IsNot Nothing Then
                Return _textureBuffer.Depth
            Else
                Return 0
            End If
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Returns Nothing until Start has assigned a receiver that has a socket, and after disposal.
    ''' </summary>
    Public Function GetStatistics(ByVal interval As Boolean) As SRT.SRT_TRACEBSTATS Implements IStatisticsSource.GetStatistics

        Dim x As SRTBase
        If Me.Receiver IsNot Nothing Then
            x = Me.Receiver.GetSocket()
            If x IsNot Nothing Then Return x.GetStatistics(interval, False)
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' The display title with number is used to label this input in statistics lists.
    ''' </summary>
    Public Function GetName() As String Implements IStatisticsSource.GetName
        Return DisplayTitleAndNumber
    End Function

End Class
