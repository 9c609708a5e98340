' Runs a multi-camera replay session. It owns the saved session settings, up to nine camera
' streams, two playback channels, eight channel outputs with their shaders, and a timestamped log
' file. Streams are built by ConfigureCamera or ConfigureAudioStream while stopped.
' StartRecording2 aligns the clock to channel 0's stream end; WriteVideoFrame, WriteAudioFrame and
' AdvanceStream then feed the streams and roll every stream to a new segment at each
' SegmentDuration boundary, until StopRecording2. CheckDiskSpace, CheckStreamErrors and
' CheckStreamDiscontinuity stop recording and throw on failure; low disk space is first met by
' deleting the oldest segment group. ApplyChannelMode decides whether channel 1 follows channel 0,
' and shared helpers validate formats, estimate recording time and fill the event list view.
Imports System.IO
Imports System.Threading
Imports System.Xml
Imports calneRel
Imports calneRel.Replay

''' <summary>
''' Owns its streams, channel outputs, channels, task queue, temp-file tracker and log, and releases
''' all of them in Dispose.
''' </summary>
Friend Class ReplayRecorder
    Implements IDisposable

    ''' <summary>
    ''' Sizes m_Streams to nine slots. DeleteOldestSegment scans session entries 0 to 8 to match
    ''' this.
    ''' </summary>
    Public Const MaxCameras As Integer = 9
    ''' <summary>
    ''' Sizes both m_VideoShaders and m_ChannelOutputs, so shader i and output i share an index.
    ''' </summary>
    Public Const MaxChannelOutputs As Integer = 8
    Public Const ChannelCount As Integer = 2
    Public Const FirstIndex As Integer = 0
    Public Const MinIndex As Integer = 0
    Public Const LastChannelIndex As Integer = 1

    ''' <summary>
    ''' Measured in the same units as frame durations, which the code converts at 10,000,000 per
    ''' second, so one segment spans 1200 seconds of stream time.
    ''' </summary>
    Private Const SegmentDuration As Long = 12000000000L

    ''' <summary>
    ''' Scales the 1200-second reserve computed in UpdateMinFreeSpace down to a fifth.
    ''' </summary>
    Private Const FreeSpaceFactor As Single = 0.2F
    Private m_Streams As CameraStream() = New CameraStream(ReplayRecorder.MaxCameras - 1) {}
    Private m_StreamCount As Integer
    Private m_Folder As String
    ''' <summary>
    ''' Its ElapsedTicks, minus m_ClockOffset, gives the current position on the stream timeline.
    ''' </summary>
    Private m_Clock As StreamClock
    ''' <summary>
    ''' Set when recording starts so that GetElapsedTicks equals channel 0's stream end at that
    ''' moment.
    ''' </summary>
    Private m_ClockOffset As Long
    ''' <summary>
    ''' Next stream-time boundary at which CheckSegment starts a new segment; it only advances in
    ''' SegmentDuration steps.
    ''' </summary>
    Private m_NextSegmentTime As Long
    Private m_Recording As Boolean
    Private m_Session As RecordingSession
    Private m_TempFiles As TempFileTracker = New TempFileTracker()
    ''' <summary>
    ''' Serialises segment rollover in CheckSegment against segment deletion in DeleteOldestSegment.
    ''' </summary>
    Private m_SegmentLock As LockObject = New LockObject()
    Private m_OldestSegmentTicks As Long
    ''' <summary>
    ''' Cleared by ResetChannels so that the next UpdateOldestSegment resets the channels even if
    ''' the oldest start is unchanged.
    ''' </summary>
    Private m_OldestSegmentInitialized As Boolean = False
    Private m_Log As StreamWriter
    ''' <summary>
    ''' Threshold in the same units CheckDiskSpace compares free space against (megabytes);
    ''' recomputed by UpdateMinFreeSpace from the session bitrate.
    ''' </summary>
    Private m_MinFreeSpace As Long = 1024
    ''' <summary>
    ''' Always two playback slots; index 0 is the reference channel for times and stream positions.
    ''' </summary>
    Private m_Channels As ReplayChannel() = {Nothing, Nothing}
    ''' <summary>
    ''' Chosen by ApplyChannelMode: 0 for modes AB and A, 1 for mode B.
    ''' </summary>
    Private m_ActiveChannelIndex As Integer = 0
    Private m_SlotCount As Integer = 8
    Private m_ChannelMode As ReplayChannelMode = ReplayChannelMode.AB
    Private m_VideoShaders As VideoShader2() = New VideoShader2(ReplayRecorder.MaxChannelOutputs - 1) {}
    Private m_FallbackShader As VideoShader2
    Private m_RenderEnabled As Boolean = False
    Private m_ChannelOutputs As ChannelOutput() = New ChannelOutput(ReplayRecorder.MaxChannelOutputs - 1) {}
    ''' <summary>
    ''' Background queue whose ItemCompleted event runs queued delegates in OnTaskCompleted.
    ''' </summary>
    Private WithEvents m_Tasks As AsyncLogWriter(Of ThreadStart)
    Private disposedValue As Boolean

    ''' <summary>
    ''' Opens an existing or new session in the folder. The settings are saved straight away, so the
    ''' settings file exists before any stream is configured.
    ''' </summary>
    Public Sub New(folder As String)
        ' Throws for an empty path or for a non-empty folder that holds no replay.xml or
        ' replay2.xml.
        ReplayRecorder.ValidateSessionFolder(folder)
        Me.m_Folder = folder
        Dim fileName As String = RecordingSession.GetSettingsPath(Me.m_Folder)
        Me.m_Session = New RecordingSession(fileName, True)
        Me.m_Session.Save()
        Me.OpenLog()
        Me.Initialize()
    End Sub
    ''' <summary>
    ''' Creates a session with an explicit format. It checks only bitrate and frame duration, does
    ''' not validate the folder, and opens no log, so WriteLog does nothing for recorders built this
    ''' way.
    ''' </summary>
    Public Sub New(folder As String, frameSize As Size, duration As Integer, order As calneRel.FieldOrder, bitrate As Integer, format As ReplayFileFormat)
        If bitrate < 20 Or bitrate > 100 Then
            Throw New ReplayException("Invalid Video Bitrate, must be between 20 and 100mbps")
        End If
        ' Durations are frame lengths at 10,000,000 per second, so 100000 to 400000 allows 100
        ' down to 25 frames per second.
        If duration < 100000 Or duration > 400000 Then
            Throw New ReplayException("Invalid Frame Rate")
        End If
        Me.m_Folder = folder
        Me.m_Session = New RecordingSession(RecordingSession.GetSettingsPath(Me.m_Folder), frameSize, order, duration, bitrate, format)
        Me.m_Session.Save()
        Me.Initialize()
    End Sub

    ''' <summary>
    ''' Exchanges the two channel objects. Both links are cleared first so neither keeps a link to a
    ''' channel that has moved; ApplyChannelMode then relinks slot 1 to slot 0 according to the
    ''' current mode.
    ''' </summary>
    Public Sub SwapChannels()
        Dim first As ReplayChannel = Me.m_Channels(1)
        Dim second As ReplayChannel = Me.m_Channels(0)
        first.LinkChannel(Nothing)
        second.LinkChannel(Nothing)
        Me.m_Channels(0) = first
        Me.m_Channels(1) = second
        Me.ApplyChannelMode()
    End Sub

    Public ReadOnly Property ChannelOutputs As ChannelOutput()
        Get
            Return Me.m_ChannelOutputs
        End Get
    End Property

    Public Function GetStreams() As CameraStream()
        Return Me.m_Streams
    End Function

    ''' <summary>
    ''' The index selects both the output slot and the shader the output can use, and must be below
    ''' MaxChannelOutputs.
    ''' </summary>
    Public Sub SetCameraSource(index As Integer, source As CameraSource)
        If Me.m_ChannelOutputs(index) IsNot Nothing Then
            ' The old output is disposed before replacement; when source.IsEmpty is True the slot stays
            ' empty.
            Me.m_ChannelOutputs(index).Dispose()
            Me.m_ChannelOutputs(index) = Nothing
        End If
        If Not source.IsEmpty Then
            source.SetSession(Me.m_Session)
            Me.m_ChannelOutputs(index) = New ChannelOutput(source, Me, index)
        End If
    End Sub

    ''' <summary>
    ''' Slot count is the larger of one past the primary camera and one past the highest occupied
    ''' output. For example, primary camera 2 and outputs in slots 0 and 5 give Max(3, 6) = 6.
    ''' </summary>
    Public Sub UpdateSlotCount()
        Dim minimum As Integer = Me.PrimaryCameraIndex + 1
        Dim used As Integer = 0
        If Me.m_ChannelOutputs IsNot Nothing Then
            For index As Integer = 0 To Me.m_ChannelOutputs.Length - 1
                If Me.m_ChannelOutputs(index) IsNot Nothing Then
                    used = index + 1
                End If
            Next
        End If
        Me.m_SlotCount = Math.Max(minimum, used)
    End Sub

    Public ReadOnly Property SlotCount As Integer
        Get
            Return Me.m_SlotCount
        End Get
    End Property

    ''' <summary>
    ''' Clears angles on both channels and forces the next UpdateOldestSegment to reset them to the
    ''' start.
    ''' </summary>
    Public Sub ResetChannels()
        For Each channel As ReplayChannel In Me.m_Channels
            If channel IsNot Nothing Then
                channel.ClearAngles()
            End If
        Next
        Me.m_OldestSegmentInitialized = False
    End Sub

    ''' <summary>
    ''' Forwards SeekToDisplay to each existing channel; the following forwarding methods work the
    ''' same way with one channel call each.
    ''' </summary>
    Public Sub FlushChannels()
        For Each channel As ReplayChannel In Me.m_Channels
            If channel IsNot Nothing Then
                channel.SeekToDisplay()
            End If
        Next
    End Sub

    Public Sub CommitChannels()
        For Each channel As ReplayChannel In Me.m_Channels
            If channel IsNot Nothing Then
                channel.UpdateMuteState()
            End If
        Next
    End Sub

    Public Sub ClearChannelBuffers()
        For Each channel As ReplayChannel In Me.m_Channels
            If channel IsNot Nothing Then
                channel.UpdateRendererBuffer()
            End If
        Next
    End Sub

    Public Sub TrimChannels()
        For Each channel As ReplayChannel In Me.m_Channels
            If channel IsNot Nothing Then
                channel.UpdateAlphaFlag()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Uses a plain loop rather than stopping at the first success, so every channel gets its
    ''' TryAdvanceFrame call even when an earlier one has already reported a frame.
    ''' </summary>
    Public Function AnyChannelReady() As Boolean
        Dim ready As Boolean = False
        For Each channel As ReplayChannel In Me.m_Channels
            If channel IsNot Nothing AndAlso channel.TryAdvanceFrame() Then
                ready = True
            End If
        Next
        Return ready
    End Function

    Public Sub SetRenderEnabled(value As Boolean)
        Me.m_RenderEnabled = value
    End Sub

    Public ReadOnly Property RenderEnabled As Boolean
        Get
            Return Me.m_RenderEnabled
        End Get
    End Property

    ''' <summary>
    ''' Starts each channel's thread.
    ''' </summary>
    Public Sub SyncChannels()
        For Each channel As ReplayChannel In Me.m_Channels
            If channel IsNot Nothing Then
                channel.StartThread()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Stops each channel's thread.
    ''' </summary>
    Public Sub ApplyChannelUpdates()
        For Each channel As ReplayChannel In Me.m_Channels
            If channel IsNot Nothing Then
                channel.StopThread()
            End If
        Next
    End Sub

    Public Sub StopChannels()
        For Each channel As ReplayChannel In Me.m_Channels
            If channel IsNot Nothing Then
                channel.RefreshDisplay()
            End If
        Next
    End Sub

    Friend ReadOnly Property VideoShaders As VideoShader2()
        Get
            Return Me.m_VideoShaders
        End Get
    End Property

    Friend ReadOnly Property FallbackShader As VideoShader2
        Get
            Return Me.m_FallbackShader
        End Get
    End Property

    ''' <summary>
    ''' Raw slot access with no range check; only 0 and 1 exist.
    ''' </summary>
    Default Public ReadOnly Property Item(index As Integer) As ReplayChannel
        Get
            Return Me.m_Channels(index)
        End Get
    End Property

    Public ReadOnly Property ActiveChannel As ReplayChannel
        Get
            Return Me.m_Channels(Me.m_ActiveChannelIndex)
        End Get
    End Property

    Public ReadOnly Property FirstChannel As ReplayChannel
        Get
            Return Me.m_Channels(0)
        End Get
    End Property

    Public ReadOnly Property SecondChannel As ReplayChannel
        Get
            Return Me.m_Channels(1)
        End Get
    End Property

    ''' <summary>
    ''' Derives the disk reserve from the bitrate. Bitrate / 8 is floating division rounded into a
    ''' Long. For example, bitrate 50 gives 6.25, which rounds to 6; reserve 1200 * 6 = 7200, then
    ''' 7200 * 0.2 = 1440. For VMXAVI the bitrate is first replaced by CalculateSegmentBytes.
    ''' </summary>
    Private Sub UpdateMinFreeSpace()
        Dim bitrate As Integer = Me.m_Session.Format.Bitrate
        If Me.m_Session.Format.FileFormat = ReplayFileFormat.VMXAVI Then
            bitrate = CalculateSegmentBytes(Me.m_Session.Format.FrameSize, Me.m_Session.Format.FrameRate, bitrate)
        End If
        Dim bytesPerSecond As Long = bitrate / 8
        ' Held as Object, so the next multiplication is late-bound and its result is converted
        ' back to Long.
        Dim reserve As Object = 1200 * bytesPerSecond
        Me.m_MinFreeSpace = reserve * FreeSpaceFactor
    End Sub

    ''' <summary>
    ''' Always rebuilds all eight shaders. XML node i configures shader i, and shaders beyond the
    ''' number of stored nodes keep the defaults from NewShader. The fallback shader is never read
    ''' from or written to the session.
    ''' </summary>
    Private Sub LoadVideoShaders()
        Dim document As XmlDocument = New XmlDocument()
        If Not String.IsNullOrEmpty(Me.m_Session.VideoShaders) Then
            document.LoadXml(Me.m_Session.VideoShaders)
        End If
        Dim shaderNodes As XmlNodeList = document.SelectNodes("//videoShader")
        Me.m_VideoShaders = New VideoShader2(ReplayRecorder.MaxChannelOutputs - 1) {}
        For index As Integer = 0 To Me.m_VideoShaders.Length - 1
            Me.m_VideoShaders(index) = AppState.Host.Shaders.NewShader()
            If shaderNodes IsNot Nothing And shaderNodes.Count > index Then
                AppState.ShaderSettings.ReadSettings(Me.m_VideoShaders(index), shaderNodes.Item(index), True)
            End If
            ' Full-range mode follows the host setting every time the shaders are loaded,
            ' overriding whatever the stored settings held.
            If AppState.Host.IsFullRange Then
                Me.m_VideoShaders(index).IsFullRange = True
            Else
                Me.m_VideoShaders(index).IsFullRange = False
            End If
            Me.m_VideoShaders(index).SavedWithSession = True
        Next
        Me.m_FallbackShader = AppState.Host.Shaders.NewShader()
    End Sub

    ''' <summary>
    ''' Writes all eight shaders as videoShader elements in array order, which is the positional
    ''' order LoadVideoShaders reads back, and persists the session.
    ''' </summary>
    Public Sub SaveVideoShaders()
        Dim document As XmlDocument = New XmlDocument()
        document.LoadXml("<videoShaders></videoShaders>")
        For index As Integer = 0 To Me.m_VideoShaders.Length - 1
            Dim node As XmlNode = document.CreateElement("videoShader")
            AppState.ShaderSettings.WriteSettings(Me.m_VideoShaders(index), node)
            document.DocumentElement.AppendChild(node)
        Next
        Me.m_Session.VideoShaders = document.OuterXml
        Me.m_Session.Save()
    End Sub

    ''' <summary>
    ''' All list times and the current time are resolved through channel 0 only.
    ''' </summary>
    Friend Function GetTimeAt(position As Long) As Date
        Return Me.m_Channels(0).GetTimeAt(position)
    End Function

    Public Function GetCurrentTime() As Date
        Return Me.GetTimeAt(Me.ChannelPosition)
    End Function

    ''' <summary>
    ''' Each line is "timestamp,message". The writer is locked so concurrent callers do not
    ''' interleave lines, and every failure, including a disposed writer, is swallowed so logging
    ''' never interrupts recording.
    ''' </summary>
    Private Sub WriteLog(message As String)
        Try
            If Me.m_Log IsNot Nothing Then
                SyncLock Me.m_Log
                    Me.m_Log.WriteLine(Now.ToString("yyyy-MM-dd HH:mm:ss") & "," & message)
                    Me.m_Log.Flush()
                End SyncLock
            End If
        Catch
        End Try
    End Sub

    Private Sub OpenLog()
        Me.CloseLog()
        ' One new log file per open, named by the second it was opened in, inside the session
        ' folder.
        Me.m_Log = New StreamWriter(Me.m_Folder + "\" + Now.ToString("yyyy-MM-dd HHmmss") + ".log")
    End Sub

    Private Sub CloseLog()
        If Me.m_Log IsNot Nothing Then
            ' Locking the writer makes disposal wait for any WriteLog currently holding it.
            SyncLock Me.m_Log
                Me.m_Log.Dispose()
                Me.m_Log = Nothing
            End SyncLock
        End If
    End Sub

    ''' <summary>
    ''' Reads StreamLength from channel 0, which is also the position GetCurrentTime converts to a
    ''' time.
    ''' </summary>
    Public ReadOnly Property ChannelPosition As Long
        Get
            Return Me.m_Channels(0).StreamLength
        End Get
    End Property

    ''' <summary>
    ''' A missing folder passes, as does an existing one containing a session settings file. Only a
    ''' non-empty folder without replay.xml or replay2.xml is refused.
    ''' </summary>
    Public Shared Sub ValidateSessionFolder(folder As String)
        If String.IsNullOrEmpty(folder) Then
            Throw New ReplayException("Please select a Session Folder")
        End If
        If Directory.Exists(folder) AndAlso (Not File.Exists(folder + "\replay.xml") And Not File.Exists(folder + "\replay2.xml")) AndAlso (Directory.GetFiles(folder).Length > 0 Or Directory.GetDirectories(folder).Length > 0) Then
            Throw New ReplayException("This Folder is already in use, select an empty folder")
        End If
    End Sub

    Public ReadOnly Property SessionFolder As String
        Get
            Return Me.m_Folder
        End Get
    End Property

    Friend ReadOnly Property TempFiles As TempFileTracker
        Get
            Return Me.m_TempFiles
        End Get
    End Property

    ''' <summary>
    ''' Order matters here. The shaders and m_StreamCount must be ready before CreateChannels;
    ''' UpdateOldestSegment and LoadMusic act on the channels just created; UpdateMinFreeSpace needs
    ''' the session format.
    ''' </summary>
    Private Sub Initialize()
        m_Tasks = New AsyncLogWriter(Of ThreadStart)()

        Me.m_Tasks.Start()

        Me.LoadVideoShaders()
        Me.m_StreamCount = Me.m_Session.ChannelCount
        Me.CreateChannels()
        Me.m_Clock = New StreamClock()
        Me.m_Recording = False
        Me.m_ClockOffset = 0
        Me.m_SlotCount = Me.m_Session.CameraCount
        Me.UpdateOldestSegment()
        Me.LoadMusic()
        Me.UpdateMinFreeSpace()
    End Sub

    ''' <summary>
    ''' Both channels get the session's stream count, and the current mode then links them.
    ''' </summary>
    Private Sub CreateChannels()
        For index As Integer = 0 To ReplayRecorder.LastChannelIndex
            Me.m_Channels(index) = New ReplayChannel(Me, Me.m_StreamCount)
        Next
        Me.ApplyChannelMode()
    End Sub

    ''' <summary>
    ''' Sets the link and active index for the three known modes. Both channels are asked to refresh
    ''' even for any other mode value, which leaves links and the active index unchanged.
    ''' </summary>
    Private Sub ApplyChannelMode()
        Select Case Me.m_ChannelMode
            Case ReplayChannelMode.AB
                Me.m_Channels(1).LinkChannel(Me.m_Channels(0))
                Me.m_ActiveChannelIndex = 0
            Case ReplayChannelMode.A
                Me.m_Channels(1).LinkChannel(Nothing)
                Me.m_ActiveChannelIndex = 0
            Case ReplayChannelMode.B
                Me.m_Channels(1).LinkChannel(Nothing)
                Me.m_ActiveChannelIndex = 1
        End Select
        Me.ReinitializeChannels()
    End Sub

    Public Sub ReinitializeChannels()
        Me.m_Channels(0).RequestRefresh()
        Me.m_Channels(1).RequestRefresh()
    End Sub

    Public ReadOnly Property ChannelMode As ReplayChannelMode
        Get
            Return Me.m_ChannelMode
        End Get
    End Property

    Public Sub SetChannelMode(mode As ReplayChannelMode)
        Me.m_ChannelMode = mode
        Me.ApplyChannelMode()
    End Sub

    ''' <summary>
    ''' Converts a new music file to the session audio format and stores it as music\audio.raw. The
    ''' same file path skips conversion, but LoadMusic still reloads the stored data into the
    ''' channels.
    ''' </summary>
    Public Sub SetMusicFile(musicFile As String)
        If Not File.Exists(musicFile) Then
            Throw New ReplayException("Music file not found")
        End If
        If Me.m_Session.MusicFile <> musicFile Then
            Dim audioData As System.IO.MemoryStream
            Dim path As String
            Using reader As AudioFileReader = New AudioFileReader(musicFile)
                Dim targetFormat As AudioFormat = Me.m_Session.GetAudioFormat()
                audioData = reader.ConvertTo(targetFormat)
                path = Me.GetMusicFilePath()
                ' Checked before the target file is opened, so a too-short file leaves the
                ' previous audio.raw and session setting untouched.
                If audioData.Length < 7680 Then
                    Throw New ReplayException("Music file is too short")
                End If
                Using target As FileStream = New FileStream(path, FileMode.Create, FileAccess.Write)
                    audioData.WriteTo(target)
                End Using
            End Using
            ' The session is updated only after the converted data is fully written.
            SyncLock Me.m_Session
                Me.m_Session.MusicFile = musicFile
                Me.m_Session.Save()
            End SyncLock
        End If
        Me.LoadMusic()
    End Sub

    ''' <summary>
    ''' Creates the music subfolder as a side effect, so even reading the path prepares the folder.
    ''' </summary>
    Private Function GetMusicFilePath() As String
        Dim path As String = Me.m_Folder + "\music"
        If Not Directory.Exists(path) Then
            Directory.CreateDirectory(path)
        End If
        path = path + "\audio.raw"
        Return path
    End Function

    ''' <summary>
    ''' Without an audio.raw file the channels are left with whatever data they already had.
    ''' </summary>
    Private Sub LoadMusic()
        Dim path As String = Me.GetMusicFilePath()
        If File.Exists(path) Then
            Dim data As Byte() = File.ReadAllBytes(path)
            For Each channel As ReplayChannel In Me.m_Channels
                If channel IsNot Nothing Then
                    channel.LoadData(data)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Already recording is a silent no-op. CheckDiskSpace runs first and may throw, or delete old
    ''' segments, before anything starts.
    ''' </summary>
    Public Sub StartRecording2()
        If Me.m_Recording Then
            Return
        End If
        Me.CheckDiskSpace()
        Dim count As Integer = 0
        ' Counts only slots 0 to 7, while the start loop below covers slots up to m_StreamCount.
        For index As Integer = 0 To 7
            If Me.m_Streams(index) IsNot Nothing Then
                count += 1
            End If
        Next
        If count = 0 Then
            Throw New ReplayException("No Cameras have been configured")
        End If
        Me.WriteLog("StartRecording")
        Me.WriteLog("  Cameras: " & count)
        Me.WriteLog("  Size: " & Me.m_Session.Format.FrameSize.ToString())
        ' Frame duration is converted to frames per second; for example, 333667 logs 29.97.
        Me.WriteLog("  FrameRate: " & Math.Round(10000000 / Me.m_Session.Format.FrameRate, 2))
        Me.WriteLog("  Interlaced: " & Me.m_Session.Format.FieldOrder.ToString())
        Dim startTime As Date = Now
        Dim streamEnd As Long = Me.m_Channels(0).GetStreamEnd()
        ' Offsets the clock so GetElapsedTicks returns streamEnd now, and new material continues
        ' the existing timeline rather than starting at zero.
        Me.m_ClockOffset = Me.m_Clock.ElapsedTicks() - streamEnd
        Me.m_NextSegmentTime = streamEnd + ReplayRecorder.SegmentDuration
        For index As Integer = 0 To Me.m_StreamCount - 1
            If Me.m_Streams(index) IsNot Nothing Then
                Me.m_Streams(index).StartRecording(startTime, streamEnd)
            End If
        Next
        ' Set only after every stream has started, so frames that arrive during startup are
        ' dropped by the write methods.
        Me.m_Recording = True
        For Each output As ChannelOutput In Me.m_ChannelOutputs
            If output IsNot Nothing Then
                output.StartAndGetTexture()
            End If
        Next
    End Sub

    Public Function GetSessionFileName() As String
        Dim bitrate As Integer = Me.m_Session.Format.Bitrate
        Return ReplayRecorder.BuildFileName(Me.SessionFolder, Me.m_Session.Format.FileFormat, Me.m_Session.Format.FrameSize, Me.m_Session.Format.FrameRate, bitrate, Me.ActiveCameraCount)
    End Function

    ''' <summary>
    ''' Despite the name, returns the estimated remaining recording time as HH:mm:ss, or an empty
    ''' string. Bitrate is ByRef, so for VMXAVI the caller's variable receives the converted value;
    ''' GetSessionFileName passes a local copy so the session is not changed.
    ''' </summary>
    Public Shared Function BuildFileName(folder As String, format As ReplayFileFormat, frameSize As System.Drawing.Size, duration As Integer, ByRef bitrate As Integer, cameraCount As Integer) As String
        If format = ReplayFileFormat.VMXAVI Then
            bitrate = CalculateSegmentBytes(frameSize, duration, bitrate)
        End If
        Return EstimateRecordingTime(folder, bitrate, cameraCount)
    End Function

    ''' <summary>
    ''' A zero duration is treated as 333667. The base rate by frame height is multiplied by fps, by
    ''' 8 and divided by a million; for bitrate values under 50 it is divided by 3, and from 50 to
    ''' 99 by 2. For example, 1080 lines at 400000 (25 fps) gives 600000 * 25 * 8 / 1000000 = 120,
    ''' and bitrate 50 halves it to 60.
    ''' </summary>
    Public Shared Function CalculateSegmentBytes(frameSize As Size, duration As Integer, bitrate As Integer) As Integer
        If duration = 0 Then
            duration = 333667
        End If
        Dim fps As Single = 10000000 / duration
        Dim rate As Long = 200000
        If frameSize.Height >= 2160 Then
            rate = 1800000
        ElseIf frameSize.Height >= 1080 Then
            rate = 600000
        ElseIf frameSize.Height >= 720 Then
            rate = 320000
        End If
        rate = rate * fps
        rate = rate * 8
        rate = rate / 1000000
        If bitrate < 100 Then
            If bitrate < 50 Then
                rate = rate / 3
            Else
                rate = rate / 2
            End If
        End If

        Return rate
    End Function

    ''' <summary>
    ''' Free bytes divided by bytes per second for all cameras. For example, bitrate 50 and 2
    ''' cameras give 50 * 1048576 / 8 * 2 = 13,107,200 bytes per second; 100 GiB free then lasts
    ''' 8192 seconds, shown as 02:16:32.
    ''' </summary>
    Private Shared Function EstimateRecordingTime(folder As String, bitrate As Integer, cameraCount As Integer) As String
        If bitrate = 0 Then
            bitrate = 100
        End If
        If Directory.Exists(folder) Then
            ' For a drive-letter path such as D:\Replay this yields D, which DriveInfo accepts.
            Dim drive As String = folder.Split(New Char() {":"c})(0)
            If Not String.IsNullOrEmpty(drive) Then
                Dim diskInfo As DriveInfo = New DriveInfo(drive)
                Dim freeSpace As Long = diskInfo.AvailableFreeSpace
                Dim bytesPerSecond As Integer = bitrate * 1048576 / 8 * cameraCount
                If bytesPerSecond > 0 Then
                    Dim seconds As Long = freeSpace / bytesPerSecond
                    ' Capped one second below a day, because the value is formatted as a time of
                    ' day starting from midnight.
                    If seconds > 86399 Then
                        seconds = 86399
                    End If
                    Dim time As Date = Nothing
                    time = time.AddSeconds(seconds)
                    Return time.ToString("HH:mm:ss")
                End If
            End If
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Adds the files in the folder and in its immediate subfolders only; deeper levels are not
    ''' counted. Reports gibibytes rounded to two places.
    ''' </summary>
    Public Shared Function GetFolderSize(folder As String) As String
        Dim totalBytes As Long = 0
        If Directory.Exists(folder) Then
            Dim directories As String() = Directory.GetDirectories(folder)
            For Each subFolder As String In directories
                Dim files As String() = Directory.GetFiles(subFolder)
                For Each fileName As String In files
                    Dim entry As FileInfo = New FileInfo(fileName)
                    totalBytes += entry.Length
                Next
            Next
            Dim rootFiles As String() = Directory.GetFiles(folder)
            For Each fileName As String In rootFiles
                Dim entry As FileInfo = New FileInfo(fileName)
                totalBytes += entry.Length
            Next
        End If
        Return Math.Round(totalBytes / 1073741824, 2) & " GB"
    End Function

    ''' <summary>
    ''' VMXAVI uses 48 kHz, 32-bit float, four channels; other formats use 48 kHz, 16-bit PCM,
    ''' stereo. These match the defaults in ConfigureCamera.
    ''' </summary>
    Public ReadOnly Property AudioFormat As AudioFormat
        Get
            If Me.m_Session.Format.FileFormat = ReplayFileFormat.VMXAVI Then
                Return New AudioFormat(48000, 32, 4, AudioStreamSampleType.Float, AudioStreamChannelLayout.Default)
            End If
            Return New AudioFormat(48000, 16, 2, AudioStreamSampleType.PCM, AudioStreamChannelLayout.Default)
        End Get
    End Property

    ''' <summary>
    ''' Replaces the stream in a slot; it is refused while recording. The slot's existing stream is
    ''' disposed first. A sampleRate of 0 selects the per-format default audio layout.
    ''' </summary>
    Public Sub ConfigureCamera(index As Integer, inputFormat As SampleFormat, pitch As Integer, flag As Boolean, sampleRate As Integer, bitRate As Integer, channels As Integer, isFloat As Boolean, delay As Integer, extraFlag As Boolean)
        If Me.m_Recording Then
            Throw New ReplayException("Cannot configure Stream while Recording")
        End If
        If Me.m_Streams(index) IsNot Nothing Then
            Me.m_Streams(index).Dispose()
            Me.m_Streams(index) = Nothing
        End If
        Dim sharedHandle As System.IntPtr = System.IntPtr.Zero
        ' Slot 0's encoder handle is handed to each new EncodedCameraStream. When index is 0, slot
        ' 0 was just cleared above, so the handle is Zero.
        If (Me.m_Streams(0) IsNot Nothing) AndAlso TypeOf Me.m_Streams(0) Is EncodedCameraStream Then
            Dim firstStream As EncodedCameraStream = TryCast(Me.m_Streams(0), EncodedCameraStream)
            sharedHandle = firstStream.EncoderHandle
        End If
        If Me.m_Session.Format.FileFormat = ReplayFileFormat.VMXAVI Then
            If sampleRate = 0 Then
                sampleRate = 48000
                bitRate = 32
                channels = 4
                isFloat = True
            End If
            Me.m_Streams(index) = New AviCameraStream(Me, Me.m_Session(index), Me.m_Session.Format.FrameSize, inputFormat, pitch, Me.m_Session.Format.FrameRate, Me.m_Session.Format.FieldOrder, Me.m_Session.Format.Bitrate, flag, sampleRate, bitRate, channels, isFloat, index, delay, extraFlag)
        Else
            If sampleRate = 0 Then
                sampleRate = 48000
                bitRate = 16
                channels = 2
                isFloat = False
            End If
            Me.m_Streams(index) = New EncodedCameraStream(Me, Me.m_Session(index), Me.m_Session.Format.FrameSize, inputFormat, pitch, Me.m_Session.Format.FrameRate, Me.m_Session.Format.FieldOrder, Me.m_Session.Format.Bitrate, flag, sampleRate, bitRate, channels, isFloat, index, delay, sharedHandle, extraFlag)
        End If
        Me.WriteLog("ConfiguredCamera: " & index + 1)
        Dim surfaceFormat As SlimDX.Direct3D9.Format = inputFormat.TextureFormat
        Me.WriteLog("  Format: " & surfaceFormat.ToString)
        Me.WriteLog("  Pitch: " & pitch)
        Me.WriteLog("  SampleRate: " & sampleRate)
        Me.WriteLog("  BitRate: " & bitRate)
        Me.WriteLog("  Channels: " & channels)
        Me.WriteLog("  Float: " & isFloat)
        ' Delay is logged in milliseconds; for example, 400000 logs 40.
        Me.WriteLog("  Delay: " & Math.Round(delay / 10000))
    End Sub

    ''' <summary>
    ''' Audio-only stream. Unlike ConfigureCamera, a zero sampleRate selects 48 kHz, 16-bit, stereo
    ''' PCM for both file formats.
    ''' </summary>
    Public Sub ConfigureAudioStream(index As Integer, sampleRate As Integer, bitRate As Integer, channels As Integer, isFloat As Boolean, delay As Integer)
        If Me.m_Recording Then
            Throw New ReplayException("Cannot configure Stream while Recording")
        End If
        If Me.m_Streams(index) IsNot Nothing Then
            Me.m_Streams(index).Dispose()
            Me.m_Streams(index) = Nothing
        End If
        If sampleRate = 0 Then
            sampleRate = 48000
            bitRate = 16
            channels = 2
            isFloat = False
        End If
        If Me.m_Session.Format.FileFormat = ReplayFileFormat.VMXAVI Then
            Me.m_Streams(index) = New AviCameraStream(Me, Me.m_Session(index), sampleRate, bitRate, channels, isFloat, index, delay)
        Else
            Me.m_Streams(index) = New EncodedCameraStream(Me, Me.m_Session(index), sampleRate, bitRate, channels, isFloat, index, delay)
        End If
        Me.WriteLog("ConfiguredAudio: " & index + 1)
        Me.WriteLog("  SampleRate: " & sampleRate)
        Me.WriteLog("  BitRate: " & bitRate)
        Me.WriteLog("  Channels: " & channels)
        Me.WriteLog("  Float: " & isFloat)
        Me.WriteLog("  Delay: " & Math.Round(delay / 10000))
    End Sub

    Public Sub RemoveStream(index As Integer)
        If Me.m_Recording Then
            Throw New ReplayException("Cannot remove Stream while Recording")
        End If
        If Me.m_Streams(index) IsNot Nothing Then
            Me.m_Streams(index).Dispose()
            Me.m_Streams(index) = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The flag is cleared first, so write methods stop feeding streams before they are stopped.
    ''' The session is saved, each stream is stopped, drop statistics are logged per stream, and
    ''' then capture on every output is stopped.
    ''' </summary>
    Public Sub StopRecording2()
        If Me.m_Recording Then
            Me.m_Recording = False
            SyncLock Me.m_Session
                Me.m_Session.Save()
            End SyncLock
            For index As Integer = 0 To Me.m_StreamCount - 1
                If Me.m_Streams(index) IsNot Nothing Then
                    Me.m_Streams(index).StopRecording()
                End If
            Next
            Me.WriteLog("StopRecording")
            Me.WriteLog("Statistics")
            For index As Integer = 0 To Me.m_StreamCount - 1
                If Me.m_Streams(index) IsNot Nothing Then
                    Dim stats As DropStatistics = Nothing
                    Me.WriteLog("  Camera " & index + 1)
                    Me.WriteLog("   Dropped Frames")
                    ' The frame total adds FailedFrames and the TooSlow, TooFast and OutOfSync of stats;
                    ' the sample total below leaves out OutOfSync.
                    Dim total As Long = 0
                    Me.WriteLog("    -DueToCPUOrDisk: " & Me.m_Streams(index).FailedFrames)
                    total = 0 + Me.m_Streams(index).FailedFrames
                    stats = Me.m_Streams(index).FrameDrops
                    If stats IsNot Nothing Then
                        Me.WriteLog("    -SourceTooSlow: " & stats.TooSlow)
                        Me.WriteLog("    -SourceTooFast: " & stats.TooFast)
                        Me.WriteLog("    -AVSync: " & stats.OutOfSync)
                        total += stats.TooSlow
                        total += stats.TooFast
                        total += stats.OutOfSync
                    End If
                    Me.WriteLog("    Total: " & total)
                    Me.WriteLog("   Dropped Samples")
                    stats = Me.m_Streams(index).SampleDrops
                    total = 0
                    Me.WriteLog("    -DueToCPUOrDisk: " & Me.m_Streams(index).FailedBlocks)
                    total = 0 + Me.m_Streams(index).FailedBlocks
                    If stats IsNot Nothing Then
                        Me.WriteLog("    -SourceTooSlow: " & stats.TooSlow)
                        Me.WriteLog("    -SourceTooFast: " & stats.TooFast)
                        total += stats.TooSlow
                        total += stats.TooFast
                    End If
                    Me.WriteLog("    Total: " & total)
                End If
            Next
            For Each output As ChannelOutput In Me.m_ChannelOutputs
                If output IsNot Nothing Then
                    output.StopCapture()
                End If
            Next
        End If
    End Sub

    Public ReadOnly Property Session As RecordingSession
        Get
            Return Me.m_Session
        End Get
    End Property

    Public ReadOnly Property IsRecording As Boolean
        Get
            Return Me.m_Recording
        End Get
    End Property

    Public ReadOnly Property Resolution As System.Drawing.Size
        Get
            Return Me.m_Session.Format.FrameSize
        End Get
    End Property

    Public ReadOnly Property FieldOrder As calneRel.FieldOrder
        Get
            Return Me.m_Session.Format.FieldOrder
        End Get
    End Property

    Public ReadOnly Property FrameDuration As Integer
        Get
            Return Me.m_Session.Format.FrameRate
        End Get
    End Property

    Public ReadOnly Property Width As Integer
        Get
            If Me.m_Session.Format.FileFormat = ReplayFileFormat.VMXAVI Then
                Return Me.m_Session.Format.FrameSize.Width * 2
            End If
            Return Me.m_Session.Format.FrameSize.Width
        End Get
    End Property

    Public ReadOnly Property VideoFormat As SlimDX.Direct3D9.Format

        Get
            If Me.m_Session.Format.FileFormat = ReplayFileFormat.VMXAVI Then
                Return SampleFormat.VmxAvi.TextureFormat
            Else
                Return SampleFormat.Mpeg.TextureFormat
            End If
        End Get
    End Property

    ''' <summary>
    ''' Current position on the stream timeline; meaningful for recording only after StartRecording2
    ''' has set the offset.
    ''' </summary>
    Friend Function GetElapsedTicks() As Long
        Return Me.m_Clock.ElapsedTicks() - Me.m_ClockOffset
    End Function

    ''' <summary>
    ''' All streams share one wall-clock start time, so their segments line up by date.
    ''' DeleteOldestSegment relies on this when matching segments by StartDate.
    ''' </summary>
    Private Sub StartNewSegment()
        Dim startTime As Date = Now
        For index As Integer = 0 To Me.m_StreamCount - 1
            If Me.m_Streams(index) IsNot Nothing Then
                Me.m_Streams(index).NewSegment(startTime)
            End If
        Next
        Me.WriteLog("NewSegment")
    End Sub

    ''' <summary>
    ''' The unlocked check keeps the lock off most frames. The second check inside the lock ensures
    ''' that, when several streams cross the boundary together, only one of them rolls every stream
    ''' over. The boundary advances by a fixed step, so segments stay on a grid from the recording
    ''' start; a jump of several durations rolls one segment per call until the boundary catches up.
    ''' </summary>
    Private Sub CheckSegment()
        Dim elapsed As Long = Me.GetElapsedTicks()
        If elapsed >= Me.m_NextSegmentTime Then
            SyncLock Me.m_SegmentLock
                If elapsed >= Me.m_NextSegmentTime Then
                    Me.StartNewSegment()
                    Me.m_NextSegmentTime += ReplayRecorder.SegmentDuration
                End If
            End SyncLock
        End If
    End Sub

    ''' <summary>
    ''' Ignored unless recording and the slot has a stream; a segment boundary is checked before
    ''' each write.
    ''' </summary>
    Public Sub WriteVideoFrame(index As Integer, frame As FrameInfo)
        If Me.m_Recording AndAlso Me.m_Streams(index) IsNot Nothing Then
            Me.CheckSegment()
            Me.m_Streams(index).WriteVideo(frame)
        End If
    End Sub

    Public Sub AdvanceStream(index As Integer, frames As Integer)
        If Me.m_Recording AndAlso Me.m_Streams(index) IsNot Nothing Then
            Me.CheckSegment()
            Me.m_Streams(index).Advance(frames)
        End If
    End Sub

    Public Sub WriteAudioFrame(index As Integer, audio As Block)
        If Me.m_Recording AndAlso Me.m_Streams(index) IsNot Nothing Then
            Me.CheckSegment()
            Me.m_Streams(index).WriteAudio(audio)
        End If
    End Sub

    Public ReadOnly Property OldestSegmentTicks As Long
        Get
            Return Me.m_OldestSegmentTicks
        End Get
    End Property

    ''' <summary>
    ''' Finds the smallest Start among the first segments of entries 0 to CameraCount minus 1. Channels reset to
    ''' the start only when that value changes or after ResetChannels; with no segments nothing
    ''' changes.
    ''' </summary>
    Public Sub UpdateOldestSegment()
        Dim oldest As Long = Long.MaxValue
        For index As Integer = 0 To Me.m_Session.CameraCount - 1
            Dim segment As SegmentInfo = Me.m_Session(index).Oldest()
            If segment IsNot Nothing Then
                If segment.Start < oldest Then
                    oldest = segment.Start
                End If
            End If
        Next
        If oldest <> Long.MaxValue AndAlso (Me.m_OldestSegmentTicks <> oldest Or Me.m_OldestSegmentInitialized = False) Then
            Me.m_OldestSegmentTicks = oldest
            Me.m_OldestSegmentInitialized = True
            For Each channel As ReplayChannel In Me.m_Channels
                If channel IsNot Nothing Then
                    channel.ResetToStart()
                End If
            Next
        End If
    End Sub

    Public ReadOnly Property FrameDurationTicks As Integer
        Get
            Return Me.m_Session.Format.FrameRate
        End Get
    End Property

    Public Sub SetChannelPosition(position As Long)
        For Each channel As ReplayChannel In Me.m_Channels
            If channel IsNot Nothing Then
                channel.SetPositionFloor(position)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Free space is converted to whole megabytes; for example, 5 GiB free gives 5120. With
    ''' DeleteSegments on, one oldest segment group is removed per call. When nothing can be
    ''' removed, or deletion is off, recording stops and the call throws.
    ''' </summary>
    Public Sub CheckDiskSpace()
        Dim folder As String = Me.m_Folder
        Dim drive As String = folder.Split(New Char() {":"c})(0)
        Dim diskInfo As New DriveInfo(drive)
        Dim freeMegabytes As Long = diskInfo.AvailableFreeSpace / 1048576
        If freeMegabytes < Me.m_MinFreeSpace Then
            If Me.m_Session.DeleteSegments Then
                If Me.DeleteOldestSegment() Then
                    Me.UpdateOldestSegment()
                Else
                    Me.StopRecording2()
                    Throw New ReplayException("Could not free enough disk space, Replay Recording has stopped.")
                End If
            Else
                Me.StopRecording2()
                Throw New ReplayException("Not enough free disk space, Replay Recording has stopped.")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every slot is checked and logged before stopping, so the log lists all failed streams, not
    ''' just the first.
    ''' </summary>
    Public Sub CheckStreamErrors()
        If Me.m_Recording Then
            Dim failed As Boolean = False
            For index As Integer = 0 To Me.m_Streams.Length - 1
                If (Me.m_Streams(index) IsNot Nothing) AndAlso (Me.m_Streams(index).WriteError IsNot Nothing) Then
                    Me.WriteLog("StreamError: " & index + 1)
                    Me.WriteLog(Me.m_Streams(index).WriteError.ToString())
                    failed = True
                End If
            Next
            If failed Then
                Me.StopRecording2()
                Throw New ReplayException("One or more Cameras Recordings has failed. Check the log for details")
            End If
        End If
    End Sub

    ''' <summary>
    ''' A discontinuous stream either stops on its own, leaving the others recording, or restarts at
    ''' a frame-aligned position. A stream that throws is logged, and once all slots have been
    ''' checked the whole recording stops and the call throws.
    ''' </summary>
    Public Sub CheckStreamDiscontinuity()
        If Me.m_Recording Then
            Dim failed As Boolean = False
            For index As Integer = 0 To Me.m_Streams.Length - 1
                If Me.m_Streams(index) IsNot Nothing Then
                    Try
                        If Me.m_Streams(index).Discontinuous Then
                            If Me.m_Streams(index).StopOnDiscontinuity Then
                                Me.m_Streams(index).StopRecording()
                                Me.WriteLog("StreamDiscontinuityStop: " & index + 1)
                            Else
                                Dim position As Long = Me.m_Channels(0).GetStreamEnd()
                                Dim elapsed As Long = Me.GetElapsedTicks()
                                ' Steps from channel 0's stream end in whole frames to the first
                                ' position at or after now. For example, end 1,000,000, frame
                                ' 400,000 and elapsed 1,900,000 give 2,200,000.
                                While position < elapsed
                                    position += Me.m_Session.Format.FrameRate
                                End While
                                Me.m_Streams(index).StartRecording(Now, position)
                                Me.WriteLog("StreamDiscontinuityStart: " & index + 1 & ", " & position)
                            End If
                        End If
                    Catch ex As Exception
                        Me.WriteLog("StreamError: " & index + 1)
                        Me.WriteLog(ex.ToString())
                        failed = True

                    End Try
                End If
            Next
            If failed Then
                Me.StopRecording2()
                Throw New ReplayException("One or more Camera Recordings has stopped responding. Check the log for details")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Picks the oldest segment of the first entry, in index order, that has any segments. That
    ''' entry must hold more than two segments, or nothing is deleted and False is returned. The
    ''' segment with the same StartDate is then removed from every entry.
    ''' </summary>
    Private Function DeleteOldestSegment() As Boolean
        Dim oldest As SegmentInfo = Nothing
        For index As Integer = 0 To 8
            If Me.m_Session(index) Is Nothing Then
                Continue For
            End If
            Dim segment As SegmentInfo = Me.m_Session(index).Oldest()
            If segment Is Nothing Then
                Continue For
            End If
            If Me.m_Session(index).Count > 2 Then
                oldest = segment
            End If
            Exit For
        Next
        Dim deleted As Integer = 0
        If oldest IsNot Nothing Then
            For index As Integer = 0 To 8
                If Me.m_Session(index) Is Nothing Then
                    Continue For
                End If
                ' Segments are matched across entries by the chosen segment's StartDate, so the matching
                ' segment of each entry is removed together.
                Dim segment As SegmentInfo = Me.m_Session(index).FindByDate(oldest.StartDate)
                If segment IsNot Nothing Then
                    Dim path As String = segment.FilePath()
                    Dim videoPath As String = segment.IndexPath(False)
                    Dim audioPath As String = segment.IndexPath(True)
                    If File.Exists(path) Then
                        'Ensure none of the cameras are Recording to this file
                        SyncLock Me.m_SegmentLock
                            ' A segment a stream is still writing to is skipped; the Continue For
                            ' also leaves the SyncLock and releases the lock.
                            If (Me.m_Streams(index) IsNot Nothing) AndAlso Object.ReferenceEquals(segment, Me.m_Streams(index).Segment) Then
                                Continue For
                            End If
                            'Send a notification
                            For Each channel As ReplayChannel In Me.m_Channels
                                If channel IsNot Nothing Then
                                    ' Channels release their buffers for this segment before its
                                    ' file is deleted.
                                    channel.ReleaseBuffer(index, segment)
                                End If
                            Next
                            File.Delete(path)
                            If File.Exists(videoPath) Then
                                ' The tracker forgets the index files before they are deleted, so
                                ' it no longer refers to removed files.
                                Me.m_TempFiles.Forget(videoPath)
                                System.IO.File.Delete(videoPath)
                            End If
                            If File.Exists(audioPath) Then
                                Me.m_TempFiles.Forget(audioPath)
                                System.IO.File.Delete(audioPath)
                            End If
                            segment.Deleted = True
                            deleted += 1
                            Me.WriteLog("DeleteSegment:" + path)
                        End SyncLock
                    End If
                End If
            Next
        End If
        ' The session is saved only if at least one file was removed; True lets CheckDiskSpace
        ' refresh the oldest segment instead of stopping.
        If deleted > 0 Then
            SyncLock Me.m_Session
                Me.m_Session.Save()
            End SyncLock
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Works only while stopped. It clears recordings in two passes around releasing channel
    ''' streams, then clears events and audio and saves. The new temp-file tracker is installed
    ''' before the old one is disposed, so m_TempFiles never refers to a disposed tracker.
    ''' </summary>
    Public Sub RotateFileCleaner()
        If Not Me.m_Recording Then
            SyncLock Me.m_Session
                Me.m_Session.ClearRecordings(False)
                Dim previous As TempFileTracker = Me.m_TempFiles
                Me.m_TempFiles = New TempFileTracker()
                previous.Dispose()
                For Each channel As ReplayChannel In Me.m_Channels
                    If channel IsNot Nothing Then
                        channel.ReleaseAllStreams()
                    End If
                Next
                Me.m_Session.ClearRecordings(True)
                Me.m_Session.ClearEventsAndAudio()
                Me.m_Session.Save()
            End SyncLock
        End If
    End Sub

    ''' <summary>
    ''' Counts entries 0 to 7 with a positive Count; this is the camera count that
    ''' GetSessionFileName uses for the time estimate.
    ''' </summary>
    Public ReadOnly Property ActiveCameraCount As Integer
        Get
            Dim count As Integer = 0
            For index As Integer = 0 To 7
                If Me.m_Session(index) Is Nothing Then
                    Continue For
                End If
                If Me.m_Session(index).Count <= 0 Then
                    Continue For
                End If
                count += 1
            Next
            Return count
        End Get
    End Property

    ''' <summary>
    ''' Highest index from 0 to 7 that has a positive Count and is not the audio slot, or 0 if none.
    ''' For example, entries 0, 1 and 3 with audio slot 3 give 1.
    ''' </summary>
    Public ReadOnly Property PrimaryCameraIndex As Integer
        Get
            Dim result As Integer = 0
            For index As Integer = 0 To 7
                If Me.m_Session(index) Is Nothing Then
                    Continue For
                End If
                If Me.m_Session(index).Count <= 0 Then
                    Continue For
                End If
                If Me.m_Session.GetAudioSlot() = index Then
                    Continue For
                End If
                result = index
            Next
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Called from any thread; off the UI thread it reposts itself with BeginInvoke and returns at
    ''' once. The row is found by Tag reference, and a missing row leaves the list unchanged.
    ''' </summary>
    Public Sub UpdateListItem(view As System.Windows.Forms.ListView, info As ChannelInfo)
        If view.InvokeRequired Then
            view.BeginInvoke(New NotifyCallback(Sub() Me.UpdateListItem(view, info)))
            Return
        End If
        Try
            Dim found As ListViewItem = Nothing
            For Each candidate As ListViewItem In view.Items
                If Object.ReferenceEquals(candidate.Tag, info) Then
                    found = candidate
                    Exit For
                End If
            Next
            Me.FillListItem(found, info)
        Catch ex As Exception
            Logger.WriteLine("Replay_UpdateListItem", ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Expects subitems 1 to 4 to exist, as RefreshList creates them.
    ''' </summary>
    Public Sub FillListItem(listItem As System.Windows.Forms.ListViewItem, info As ChannelInfo)
        If listItem IsNot Nothing Then
            listItem.SubItems(1).Text = Me.GetItemStart(info)
            listItem.SubItems(2).Text = Me.GetItemEnd(info)
            listItem.SubItems(3).Text = Me.GetItemDuration(info)
            listItem.SubItems(4).Text = Me.GetItemProgress(info)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the event list for one list index, keeping selection and scroll position. Sync is
    ''' suspended for the whole rebuild and resumed in Finally even if it fails.
    ''' </summary>
    Public Sub RefreshList(index As Integer, control As ReplayControl, extraSelection As ChannelInfo(), keepSelection As Boolean, filter As String)
        control.SuspendSync()
        Try
            Dim list As ReplayEventList = control.ChannelList
            Dim items As ChannelInfo() = Nothing
            Dim selected As New List(Of ChannelInfo)()
            If extraSelection IsNot Nothing Then
                selected.AddRange(extraSelection)
            End If
            ' Selection is collected before Items.Clear, which would otherwise drop it.
            If keepSelection Then
                For Each selectedItem As ListViewItem In list.SelectedItems
                    selected.Add(selectedItem.Tag)
                Next
            End If
            list.Items.Clear()
            list.BeginUpdate()
            items = m_Session.Events.GetAll(index)
            For Each info As ChannelInfo In items
                Dim matches As Boolean = False
                ' A case-insensitive substring match against any Texts entry; an empty filter shows
                ' every item.
                If Not String.IsNullOrEmpty(filter) Then
                    For Each text As String In info.Texts
                        If text.ToLower().Contains(filter.ToLower()) Then
                            matches = True
                            Exit For
                        End If
                    Next
                Else
                    matches = True
                End If
                If matches Then
                    'Add an Item
                    Dim listItem As ListViewItem = list.Items.Add(Me.GetItemName(info))
                    listItem.Tag = info
                    listItem.SubItems.Add(Me.GetItemStart(info))
                    listItem.SubItems.Add(Me.GetItemEnd(info))
                    listItem.SubItems.Add(Me.GetItemDuration(info))
                    listItem.SubItems.Add(Me.GetItemProgress(info))
                    ' Columns are name, start, end, duration, progress and eight Texts, so Texts
                    ' must hold at least eight entries.
                    For column As Integer = 0 To 7
                        listItem.SubItems.Add(info.Texts(column))
                    Next
                    ' Rows are reselected when their ChannelInfo is in the saved selection,
                    ' together with any extra items the caller passed.
                    If selected.Contains(info) Then
                        listItem.Selected = True
                    End If
                End If
            Next
            ' Scrolls to the last selected row, or else to the final row.
            If list.SelectedIndices.Count > 0 Then
                list.EnsureVisible(list.SelectedIndices.Item(list.SelectedIndices.Count - 1))
            ElseIf list.Items.Count > 0 Then
                list.EnsureVisible(list.Items.Count - 1)
            End If
            list.EndUpdate()
        Finally
            control.ResumeSync()
        End Try
    End Sub

    Private Function GetItemName(info As ChannelInfo) As String
        Return Me.m_Session.GetEventListName(info.ListIndex)
    End Function

    Private Function GetItemStart(info As ChannelInfo) As String
        Return Me.GetTimeAt(info.InPoint).ToString("HH:mm:ss.ff")
    End Function

    Private Function GetItemEnd(info As ChannelInfo) As String
        ' An out point before the in point is rewritten on the item itself to Long.MaxValue, which
        ' marks an open event shown as dashes.
        If info.OutPoint < info.InPoint Then
            info.OutPoint = Long.MaxValue
        End If
        If info.OutPoint = Long.MaxValue Then
            Return "--:--:--.--"
        End If
        Return Me.GetTimeAt(info.OutPoint).ToString("HH:mm:ss.ff")
    End Function

    Private Function GetItemDuration(info As ChannelInfo) As String
        If info.OutPoint < info.InPoint Then
            info.OutPoint = Long.MaxValue
        End If
        If info.OutPoint = Long.MaxValue Then
            Return "--:--:--.--"
        End If
        Dim time As Date = Nothing
        ' Dividing by 10000 turns stream units into milliseconds; for example, a 25,000,000
        ' difference is 2500 ms, shown as 00:00:02.50.
        time = time.AddMilliseconds((info.OutPoint - info.InPoint) / 10000)
        Return time.ToString("HH:mm:ss.ff")
    End Function

    Private Function GetItemProgress(info As ChannelInfo) As String
        ' Shows the item's own speed as a percentage; items without one show dashes.
        If info.HasOwnSpeed() Then
            Return info.SpeedPercent.ToString & "%"
        End If
        Return "--"
    End Function

    ''' <summary>
    ''' Accepts only the listed frame durations; for example, 400000 is 25 fps, 333667 is 29.97 fps
    ''' and 166833 is 59.94 fps.
    ''' </summary>
    Public Shared Function IsSupportedFrameRate(duration As Integer) As Boolean
        Select Case duration
            Case 200000, 400000, 333333, 333667, 166833, 166666, 100000, 111111, 83333, 69444, 50000, 41666
            Case Else
                Return False
        End Select
        Return True
    End Function

    ''' <summary>
    ''' 3840x2160 is accepted only for VMXAVI; the four smaller sizes are accepted for both formats.
    ''' </summary>
    Public Shared Function IsSupportedResolution(frameSize As Size, format As ReplayFileFormat) As Boolean
        If format = ReplayFileFormat.VMXAVI Then
            Dim key As String = frameSize.Width & "x" & frameSize.Height
            Select Case key
                Case "1920x1080", "1280x720", "720x576", "720x480", "3840x2160"
                Case Else
                    Return False
            End Select
            Return True
        End If
        Dim standardKey As String = frameSize.Width & "x" & frameSize.Height
        Select Case standardKey
            Case "1920x1080", "1280x720", "720x576", "720x480"
            Case Else
                Return False
        End Select
        Return True
    End Function

    ''' <summary>
    ''' The rate and size must both be supported, and 720-line formats are refused unless
    ''' progressive.
    ''' </summary>
    Public Shared Function IsSupportedFormat(frameSize As Size, duration As Integer, order As calneRel.FieldOrder, format As ReplayFileFormat) As Boolean
        If ReplayRecorder.IsSupportedFrameRate(duration) AndAlso ReplayRecorder.IsSupportedResolution(frameSize, format) Then
            If order <> calneRel.FieldOrder.Progressive Then
                Select Case frameSize.Height
                    Case 720
                        Return False
                End Select
            End If
            Return True
        End If
        Return False
    End Function

    Public Shared Sub ValidateFormat(frameSize As Size, duration As Integer, order As calneRel.FieldOrder, format As ReplayFileFormat)
        If Not ReplayRecorder.IsSupportedFormat(frameSize, duration, order, format) Then
            Throw New ReplayException("The selected Recording Format is not supported.")
        End If
    End Sub

    ''' <summary>
    ''' Passes frame timing for a stream slot to both channels.
    ''' </summary>
    Friend Sub ApplySampleTiming(index As Integer, segment As CachedSegment)
        For Each channel As ReplayChannel In Me.m_Channels
            If channel IsNot Nothing Then
                channel.PushFrame(index, segment)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Passes audio timing for a stream slot to both channels.
    ''' </summary>
    Friend Sub ApplyAudioTiming(index As Integer, segment As CachedSegment)
        For Each channel As ReplayChannel In Me.m_Channels
            If channel IsNot Nothing Then
                channel.PushSample(index, segment)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Runs each queued delegate unless args.Handled is set; exceptions are logged and not rethrown.
    ''' </summary>
    Private Sub OnTaskCompleted(sender As Object, args As LogWriteArgs(Of ThreadStart)) Handles m_Tasks.ItemCompleted
        Try
            If Not args.Handled Then
                args.Item.Invoke()
            End If
        Catch ex As Exception
            Logger.WriteLine("Replay.ThreadTasks", ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' After Dispose the queue is gone and tasks are silently dropped.
    ''' </summary>
    Public Sub EnqueueTask(task As ThreadStart)
        If m_Tasks IsNot Nothing Then
            m_Tasks.QueueItem(task)
        End If
    End Sub

    ''' <summary>
    ''' Runs once. Recording is flagged off and the task queue is disposed first. Outputs, streams
    ''' and channels are then released in both paths; session save, temp files and the log only when
    ''' disposing. Streams are disposed in reverse order, so slot 0, whose encoder handle other
    ''' encoded streams were given, is disposed last.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            Me.m_Recording = False
            If m_Tasks IsNot Nothing Then
                m_Tasks.Dispose()
                m_Tasks = Nothing
            End If
            If Me.m_ChannelOutputs IsNot Nothing Then
                For Each output As ChannelOutput In Me.m_ChannelOutputs
                    If output IsNot Nothing Then
                        output.Dispose()
                    End If
                Next
                Me.m_ChannelOutputs = Nothing
            End If
            If Me.m_Streams IsNot Nothing Then
                Array.Reverse(Me.m_Streams)
                For Each stream As CameraStream In Me.m_Streams
                    If stream IsNot Nothing Then
                        stream.Dispose()
                    End If
                Next
                Me.m_Streams = Nothing
            End If
            If Me.m_Channels IsNot Nothing Then
                Array.Reverse(Me.m_Channels)
                For Each channel As ReplayChannel In Me.m_Channels
                    If channel IsNot Nothing Then
                        channel.Dispose()
                    End If
                Next
                Me.m_Channels = Nothing
            End If
            If disposing Then
                If Me.m_Session IsNot Nothing Then
                    Me.m_Session.Save()
                    Me.m_Session = Nothing
                End If
                If Me.m_TempFiles IsNot Nothing Then
                    Me.m_TempFiles.Dispose()
                    Me.m_TempFiles = Nothing
                End If
                Try
                    Me.CloseLog()
                Catch
                End Try
            End If
        End If
        ' Set even on the finalizer path, so a later Dispose call does nothing.
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    ''' <summary>
    ''' Orders list items by InPoint, earliest first; items or tags that are Nothing compare as equal.
    ''' </summary>
    Private Class ListViewItemComparer
        Implements IComparer

        Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
            If x Is Nothing Or y Is Nothing Then
                Return 0
            End If
            Dim itemX As ListViewItem = x
            Dim itemY As ListViewItem = y
            Dim infoX As ChannelInfo = itemX.Tag
            Dim infoY As ChannelInfo = itemY.Tag
            If infoX Is Nothing Or infoY Is Nothing Then
                Return 0
            End If
            ' Returns -1 when x has the earlier in point, giving ascending order.
            If infoY.InPoint > infoX.InPoint Then
                Return -1
            End If
            If infoY.InPoint < infoX.InPoint Then
                Return 1
            End If
            Return 0
        End Function
    End Class

End Class
