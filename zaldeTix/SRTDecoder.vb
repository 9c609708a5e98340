' Receives an MPEG transport stream over SRT, demuxes it through a native calneRelCodecLibrary
' instance, and turns it into decoded video frames and audio samples raised as events. A receive
' thread pulls bytes through the read_packet callback and picks the first H.264/HEVC and the first
' AAC stream. It queues video packets for a write thread that feeds the video decoder, and decodes
' AAC inline into an audio queue. A decode thread and an audio present thread pace their output
' against one shared VCClock. That clock starts only after enough audio and video have been
' counted, and it is re-anchored when audio latency drifts or audio timestamps jump.
Imports System.Threading
Imports System.Diagnostics
Imports System.Runtime.InteropServices

Public Class SRTDecoder
    Inherits SRTBase

    Private Structure RawFrame
        Public ReceiveTimeMilliseconds As Long
        Public Frame As VCFrame
        Public Sample As VCSample

        Public Sub New(t As Long, f As VCFrame, s As VCSample)
            ReceiveTimeMilliseconds = t
            Frame = f
            Sample = s
        End Sub
    End Structure

    ''' <summary>
    ''' Kept in a field so that the delegate whose pointer is handed to native code stays reachable,
    ''' and is not collected while the instance can still call it.
    ''' </summary>
    Private m_ReadFunc As calneRelCodecLibrary.read_packet
    Private m_pReadFunc As IntPtr
    Private m_Instance As IntPtr

    Private m_VideoDecoder As VCVideoDecoderBase
    Private m_AudioDecoder As VCAudioDecoderBase
    Private m_ADTS As ADTSReader
    Public Event FrameArrived(sender As Object, e As FrameArrivedEventArgs)
    Public Event SamplesArrived(sender As Object, e As SamplesArrivedEventArgs)
    Public Event DataArrived(sender As Object, e As DataArrivedEventArgs)
    ''' <summary>
    ''' -1 means no stream has been chosen yet. ReceiveFunc sets these to the demuxer's stream index
    ''' once the first matching codec is seen.
    ''' </summary>
    Private m_VideoStream As Integer = -1
    Private m_AudioStream As Integer = -1
    Private WithEvents m_VideoWriteThread As VCThread
    Private WithEvents m_VideoDecodeThread As VCThread
    Private WithEvents m_AudioPresentThread As VCThread
    Private WithEvents m_ReceiveThread As VCThread
    Private m_Device As VCDevice
    Private m_AudioQueue As VCBufferQueue(Of VCSample)
    Private m_VideoQueue As VCBufferQueue(Of VCFrame)
    Private m_Clock As VCClock
    Private m_BufferClock As Stopwatch
    Private m_VideoFrames As Long = 0
    Private m_AudioFrames As Long = 0
    Private m_LastAudioPTS As Long = -1
    ''' <summary>
    ''' Compared against audio pts after conversion to 100-ns units, so 45 × 120000 = 5,400,000
    ''' units, or 0.54 s.
    ''' </summary>
    Private Const DISCONTINUITY_GAP_PTS As Long = 45 * 120000

    Private Const PRESENTATION_DELAY As Long = 100                                  '// milliseconds
    Private Const PRESENTATION_DELAY_MIN As Long = 50                               '// milliseconds
    Private Const PRESENTATION_DELAY_MAX As Long = 100                              '// milliseconds
    Private m_AudioOutOfBandCount As Integer = 0
    Private Const MAX_AUDIO_OUT_OF_BAND_COUNT As Integer = 100
    Private m_CurrentVideoCodec As TSCodec = TSCodec.None
    Private m_DataEnabled As Boolean
    ''' <summary>
    ''' The defaults give a 100 ms delay with a 50–200 ms band. The constructor replaces them for
    ''' larger delays.
    ''' </summary>
    Private m_PresentationDelay As Long = 100
    Private m_PresentationDelayMin As Long = PRESENTATION_DELAY_MIN
    Private m_PresentationDelayMax As Long = PRESENTATION_DELAY_MAX * 2

    Public Property DataEnabled As Boolean
        Get
            Return m_DataEnabled
        End Get
        Set
            m_DataEnabled = Value
        End Set
    End Property


    ''' <summary>
    ''' Delays above 2000 ms are clamped to 2000. Only values above 100 replace the defaults, giving
    ''' a band from delay-50 to delay+100; for example, 500 gives 450–600. The native instance and
    ''' the callback pointer are created before the threads start, because the receive thread uses
    ''' both.
    ''' </summary>
    Public Sub New(sck As Integer, dev As VCDevice, presentationDelay As Long)
        MyBase.New(sck)

        If (presentationDelay > 2000) Then
            presentationDelay = 2000
        End If

        If (presentationDelay > 100) Then
            m_PresentationDelay = presentationDelay
            m_PresentationDelayMin = presentationDelay - PRESENTATION_DELAY_MIN
            m_PresentationDelayMax = presentationDelay + PRESENTATION_DELAY_MAX
        End If

        VCLogging.WriteInfo("SRT.Decoder.Delay: " + m_PresentationDelay.ToString())


        m_Clock = New VCClock()
        m_Clock.Rate = 1.0F
        ' One stopwatch is shared by both queues, so both are timed from the same start.
        m_BufferClock = Stopwatch.StartNew()
        m_VideoQueue = New VCBufferQueue(Of VCFrame)(m_BufferClock)
        m_AudioQueue = New VCBufferQueue(Of VCSample)(m_BufferClock)
        m_Device = dev


        m_Instance = calneRelCodecLibrary.FF_CreateInstance()

        If (m_Instance = IntPtr.Zero) Then
            Throw New VCException("Could not create SRT.Format instance")
        End If

        m_ReadFunc = AddressOf read_packet
        m_pReadFunc = Marshal.GetFunctionPointerForDelegate(m_ReadFunc)


        m_ReceiveThread = New VCThread()
        ' ReceiveInitFunc is passed as this thread's init routine. It binds the demuxer to
        ' read_packet, which every ReceiveFunc call depends on.
        m_ReceiveThread.StartThread(New ThreadStart(AddressOf ReceiveFunc), New ThreadStart(AddressOf ReceiveInitFunc))
        m_VideoWriteThread = New VCThread()
        m_VideoWriteThread.StartThread(New ThreadStart(AddressOf VideoWriteFunc), Nothing)
        m_VideoDecodeThread = New VCThread()
        m_VideoDecodeThread.StartThread(New ThreadStart(AddressOf VideoDecodeFunc), Nothing)
        m_AudioPresentThread = New VCThread()
        m_AudioPresentThread.StartThread(New ThreadStart(AddressOf AudioPresentFunc), Nothing)
    End Sub

    ''' <summary>
    ''' Every thread is signalled to exit before the socket is closed, so a thread blocked in
    ''' Receive can return; only then are the threads disposed. Queued video frames are released,
    ''' the native instance is destroyed after the threads are disposed, and the decoders are
    ''' disposed last.
    ''' </summary>
    Protected Overrides Sub DisposeInternal()
        If m_ReceiveThread IsNot Nothing Then m_ReceiveThread.BeginThreadExit()
        If m_VideoWriteThread IsNot Nothing Then m_VideoWriteThread.BeginThreadExit()
        If m_VideoDecodeThread IsNot Nothing Then m_VideoDecodeThread.BeginThreadExit()
        If m_AudioPresentThread IsNot Nothing Then m_AudioPresentThread.BeginThreadExit()

        CloseSocket()
        If m_ReceiveThread IsNot Nothing Then m_ReceiveThread.Dispose() : m_ReceiveThread = Nothing
        If m_VideoWriteThread IsNot Nothing Then m_VideoWriteThread.Dispose() : m_VideoWriteThread = Nothing
        If m_VideoDecodeThread IsNot Nothing Then m_VideoDecodeThread.Dispose() : m_VideoDecodeThread = Nothing
        If m_AudioPresentThread IsNot Nothing Then m_AudioPresentThread.Dispose() : m_AudioPresentThread = Nothing

        If m_VideoQueue IsNot Nothing Then
            While m_VideoQueue.Count > 0
                Dim v As VCFrame = m_VideoQueue.Dequeue
                If v IsNot Nothing Then v.Release()
            End While
        End If

        If m_Instance <> IntPtr.Zero Then
            calneRelCodecLibrary.FF_DestroyInstance(m_Instance)
            m_Instance = IntPtr.Zero
        End If
        MyBase.DisposeInternal()
        If m_VideoDecoder IsNot Nothing Then m_VideoDecoder.Dispose() : m_VideoDecoder = Nothing
        If m_AudioDecoder IsNot Nothing Then m_AudioDecoder.Dispose() : m_AudioDecoder = Nothing
    End Sub

    ''' <summary>
    ''' Drains the video queue each time data is signalled. Each dequeued frame is offered to the
    ''' decoder every 2 ms until it is accepted or the thread is told to exit, and it is released in
    ''' either case.
    ''' </summary>
    Protected Sub VideoWriteFunc()
        m_VideoWriteThread.WaitForData()


        While m_VideoQueue.Count > 0
            Dim v As VCFrame = Nothing
            ' The loop test runs without the lock, so the count is checked again inside it.
            SyncLock m_VideoQueue
                If m_VideoQueue.Count > 0 Then
                    v = m_VideoQueue.Dequeue
                End If
            End SyncLock
            If v IsNot Nothing Then

                Try
                    While Not m_VideoWriteThread.IsThreadExited
                        If m_VideoDecoder.WriteFrame(v) = True Then
                            Exit While
                        End If
                        Thread.Sleep(2)
                    End While

                Finally
                    v.Release()
                End Try
            End If
        End While
    End Sub

    ''' <summary>
    ''' Handles at most one decoded frame per call, and sleeps 2 ms when there is no decoder yet or
    ''' no frame is ready. While the clock runs, it blocks until the frame's timestamp; otherwise
    ''' the frame is raised at once. The frame is released after the event handlers return.
    ''' m_VideoFrames feeds the clock-start test in ReadAllAudio.
    ''' </summary>
    Protected Sub VideoDecodeFunc()

        Dim rf As VCFrame = Nothing
        If m_VideoDecoder IsNot Nothing AndAlso m_VideoDecoder.ReadFrame(rf) Then
            Try
                m_VideoFrames += 1

                If m_Clock.Running Then m_Clock.WaitForTime(rf.Timestamp)
                OnFrameArrived(rf)

            Finally
                rf.Release()
            End Try
        Else
            Thread.Sleep(2)
        End If
    End Sub

    Private Sub ReceiveInitFunc()
        ' 1316 bytes is seven 188-byte MPEG-TS packets; read_packet supplies the data.
        If calneRelCodecLibrary.FF_SetInputFormat(m_Instance, "mpegts", IntPtr.Zero, 1316, m_pReadFunc, IntPtr.Zero) <> 0 Then
            Throw New VCException("Could not initialize SRT Demuxer")
        End If
    End Sub

    Public Overrides Function IsConnected() As Boolean
        Return Not m_ReceiveThread.IsThreadExited
    End Function

    ''' <summary>
    ''' Reads one demuxed packet per call. Until both a video and an audio stream are chosen, each
    ''' packet from an unassigned stream index triggers a stream-info query. Packets from streams
    ''' that are not chosen are dropped. Every packet read is returned to the native library in the
    ''' Finally, including on the early Returns.
    ''' </summary>
    Private Sub ReceiveFunc()
        Dim codecString As IntPtr = Nothing

        Dim r As calneRelCodecLibrary.FFPacket = New calneRelCodecLibrary.FFPacket
        Dim si As calneRelCodecLibrary.FFStreamInfo
        si = New calneRelCodecLibrary.FFStreamInfo


        Dim res As Integer = calneRelCodecLibrary.FF_ReadFormatPacket(m_Instance, r)

        ' Any nonzero result ends the receive thread. -300 ends it quietly, while any other code
        ' is also raised as an error.
        If (res <> 0) Then
            m_ReceiveThread.BeginThreadExit()
            If (res <> -300) Then
                Throw New VCException("SRT.DemuxError: " + res.ToString)
            End If
            Return
        End If

        Try

            If (m_VideoStream = -1 Or m_AudioStream = -1) Then

                If (m_AudioStream <> r.StreamIndex And m_VideoStream <> r.StreamIndex) Then

                    res = calneRelCodecLibrary.FF_GetStreamInfo(m_Instance, r.StreamIndex, codecString, si)

                    If (res = 0) Then

                        Dim cs As String = Marshal.PtrToStringAnsi(codecString)

                        If (cs = "h264" OrElse cs = "hevc") Then

                            If (m_VideoStream = -1) Then
                                ' An existing decoder is reused. Otherwise one is built for the
                                ' codec from the stream's frame interval, and CurrentVideoCodec is
                                ' set to match.
                                If (Not m_VideoDecoder Is Nothing) Then

                                Else
                                    If (cs = "hevc") Then
                                        m_VideoDecoder = New VCHEVCDecoder(m_Device, si.FrameRate.ToInterval)
                                        m_CurrentVideoCodec = TSCodec.HEVC
                                    Else
                                        m_VideoDecoder = New VC264Decoder(m_Device, si.FrameRate.ToInterval)
                                        m_CurrentVideoCodec = TSCodec.H264
                                    End If

                                End If
                                m_VideoStream = r.StreamIndex
                                VCLogging.WriteInfo("SRT.Decode.NewStream: " + cs)

                            End If


                        ElseIf (cs = "aac") Then

                            If (m_AudioStream = -1) Then
                                m_ADTS = New ADTSReader()
                                m_AudioStream = r.StreamIndex
                                VCLogging.WriteInfo("SRT.Decode.NewStream: " + cs)

                            End If

                        End If

                    End If

                End If
            End If


            If (m_VideoStream = r.StreamIndex) Then
                ' Packets carrying Long.MinValue as PTS have no timestamp and are skipped; the
                ' Finally still returns them.
                If (r.PTS = Long.MinValue) Then Return
                Dim vf As VCFrame = m_VideoDecoder.CreateFrame(r.Length)

                If (vf IsNot Nothing) Then
                    Dim cb As VCBuffer = vf.GetBuffer(0)
                    Dim p As IntPtr = cb.LockBuffer

                    Try
                        Kernel32.CopyMemory(p, r.Buffer, CUInt(r.Length))
                        cb.SetCurrentLength(r.Length)
                        ' Converts 90 kHz PTS ticks to 100-ns units: 90000 ticks (one second) ×
                        ' 1000 / 9 = 10,000,000.
                        vf.Timestamp = CLng(r.PTS * 1000 / 9.0)
                    Finally
                        cb.UnlockBuffer()
                    End Try

                    ' VideoWriteFunc consumes the queue after this signal.
                    m_VideoQueue.Enqueue(vf)
                    m_VideoWriteThread.SetDataReady()

                End If

            ElseIf (m_AudioStream = r.StreamIndex) Then
                If (r.PTS = Long.MinValue) Then Return

                ' The ADTS header is parsed for every packet. The decoder, however, is created
                ' only once, from the first header's sample rate and channel count.
                m_ADTS.ReadHeader(r.Buffer)

                If (m_AudioDecoder Is Nothing) Then
                    m_AudioDecoder = New VCAACDecoder(m_ADTS.SampleRate, m_ADTS.Channels)
                End If

                ' Rescales 90 kHz ticks to sample units: at 48000 Hz, PTS 90000 becomes 48000.
                r.PTS = CLng(r.PTS * m_ADTS.SampleRate / 90000)

                m_AudioDecoder.WriteSamples(r.Buffer, m_ADTS.FramesOffset, r.Length, r.PTS)


                ReadAllAudio()

            End If
        Finally
            calneRelCodecLibrary.FF_ReturnPacket(m_Instance, r)
        End Try
    End Sub

    ''' <summary>
    ''' Drains every sample the AAC decoder has ready. Each timestamp is converted from sample units
    ''' to 100-ns units (48000 at 48000 Hz becomes 10,000,000), so audio shares the clock's scale
    ''' with video. The method also starts the shared clock and re-anchors it.
    ''' </summary>
    Private Sub ReadAllAudio()
        Dim s As VCSample = Nothing

        While Not m_ReceiveThread.IsThreadExited

            s = m_AudioDecoder.ReadSamples()

            If s Is Nothing Then Exit While
            s.Timestamp = CLng(s.Timestamp * 10000000 / m_ADTS.SampleRate)
            Dim pts As Long = s.Timestamp

            CheckAudioDiscontinuity(pts)

            m_AudioQueue.Enqueue(s)
            m_AudioPresentThread.SetDataReady()

            ' The clock starts only once more than 50 audio and more than 50 video frames have
            ' been counted. It is anchored the presentation delay behind this sample: ms × 10000
            ' gives 100-ns units, so a 100 ms delay subtracts 1,000,000.
            If (Not m_Clock.Running) Then
                If (m_AudioFrames > PRESENTATION_DELAY_MIN And m_VideoFrames > PRESENTATION_DELAY_MIN) Then
                    m_Clock.Start(pts - (m_PresentationDelay * 10000))
                End If
            Else
                ' While the clock runs, 100 consecutive samples whose queue latency falls outside
                ' the min/max band re-anchor the clock to the current sample. Any in-band sample
                ' resets the count.
                If (m_AudioQueue.Latency < m_PresentationDelayMin Or m_AudioQueue.Latency > m_PresentationDelayMax) Then
                    m_AudioOutOfBandCount += 1

                    If (m_AudioOutOfBandCount >= MAX_AUDIO_OUT_OF_BAND_COUNT) Then
                        m_AudioOutOfBandCount = 0
                        m_Clock.Start(pts - (m_PresentationDelay * 10000))
                        VCLogging.WriteInfo("SRT.Clock.Reset: " + m_AudioQueue.Latency.ToString)
                    End If
                Else
                    m_AudioOutOfBandCount = 0
                End If
            End If

        End While


    End Sub

    ''' <summary>
    ''' The first sample (last PTS still -1) never counts as a jump. A backward step, or a forward
    ''' step beyond DISCONTINUITY_GAP_PTS, stops the clock and drops queued audio. It also zeroes
    ''' both frame counters, so the warm-up in ReadAllAudio must be repeated.
    ''' </summary>
    Private Sub CheckAudioDiscontinuity(pts As Long)
        If m_LastAudioPTS >= 0 AndAlso (pts < m_LastAudioPTS Or pts > m_LastAudioPTS + DISCONTINUITY_GAP_PTS) Then
            SyncLock m_Clock
                m_Clock.Stop()
                m_AudioFrames = 0
                m_VideoFrames = 0
            End SyncLock
            SyncLock m_AudioQueue
                m_AudioQueue.Clear()
            End SyncLock
        End If

        m_LastAudioPTS = pts
    End Sub

    ''' <summary>
    ''' Every dequeued sample counts toward m_AudioFrames. A sample is raised only while the clock
    ''' runs, after waiting for its timestamp; samples dequeued before the clock starts are dropped.
    ''' </summary>
    Private Sub AudioPresentFunc()
        m_AudioPresentThread.WaitForData()

        While m_AudioQueue.Count > 0
            If m_AudioPresentThread.IsThreadExited Then Exit While
            Dim s As VCSample = m_AudioQueue.Dequeue

            If s IsNot Nothing Then
                m_AudioFrames += 1

                If (m_Clock.Running) Then

                    m_Clock.WaitForTime(s.Timestamp)
                    OnSamplesArrived(s)
                End If

            End If
        End While

    End Sub

    ''' <summary>
    ''' Native read callback that fills buf from the socket and returns the byte count. It reports 0
    ''' when Receive returns a negative value. With DataEnabled set, the raw bytes are first raised
    ''' through DataArrived with a timestamp of 0.
    ''' </summary>
    Private Function read_packet(opaque As IntPtr, buf As IntPtr, buflen As Integer) As Integer
        Dim read As Integer = Receive(buf, buflen)
        If (read < 0) Then Return 0

        If (m_DataEnabled) Then OnDataArrived(buf, read, 0)

        Return read
    End Function

    Protected Sub OnFrameArrived(f As VCFrame)
        RaiseEvent FrameArrived(Me, New FrameArrivedEventArgs(f))
    End Sub

    Protected Sub OnSamplesArrived(s As VCSample)
        RaiseEvent SamplesArrived(Me, New SamplesArrivedEventArgs(s))
    End Sub
    Protected Sub OnDataArrived(buf As IntPtr, bufLen As Integer, ts As Long)
        RaiseEvent DataArrived(Me, New DataArrivedEventArgs(buf, bufLen, ts))
    End Sub


    ''' <summary>
    ''' Failures in video decoding and in audio presentation share one tag.
    ''' </summary>
    Private Sub m_DecodeThread_ThreadException(sender As Object, e As VCExceptionEventArgs) Handles m_VideoDecodeThread.ThreadException, m_AudioPresentThread.ThreadException
        OnThreadException(e.Exception, "SRTReceive.Decode")
    End Sub

    Private Sub m_ReceiveThread_ThreadException(sender As Object, e As VCExceptionEventArgs) Handles m_ReceiveThread.ThreadException
        OnThreadException(e.Exception, "SRTReceive.Demux")
    End Sub

    Private Sub m_VideoWriteThread_ThreadException(sender As Object, e As VCExceptionEventArgs) Handles m_VideoWriteThread.ThreadException
        OnThreadException(e.Exception, "SRTReceive.WriteFrame")
    End Sub

    ''' <summary>
    ''' Stays None until ReceiveFunc creates a video decoder.
    ''' </summary>
    Public ReadOnly Property CurrentVideoCodec As TSCodec
        Get
            Return m_CurrentVideoCodec
        End Get
    End Property
End Class

''' <summary>
''' Holds the pointer as given, so no bytes are copied here. read_packet passes 0 as Timestamp.
''' </summary>
Public Class DataArrivedEventArgs
    Inherits EventArgs

    Public Data As IntPtr
    Public Length As Integer
    Public Timestamp As Long
    Public Sub New(d As IntPtr, len As Integer, ts As Long)
        Data = d
        Length = len
        Timestamp = ts
    End Sub

End Class

''' <summary>
''' Wraps the frame raised by VideoDecodeFunc, which releases that frame after the handlers return.
''' </summary>
Public Class FrameArrivedEventArgs
    Inherits EventArgs

    Private m_Frame As VCFrame

    Public Sub New(f As VCFrame)
        m_Frame = f
    End Sub

    Public ReadOnly Property Frame As VCFrame
        Get
            Return m_Frame
        End Get
    End Property
End Class

Public Class SamplesArrivedEventArgs
    Inherits EventArgs

    Private m_Samples As VCSample

    Public Sub New(s As VCSample)
        m_Samples = s
    End Sub

    Public ReadOnly Property Samples As VCSample
        Get
            Return m_Samples
        End Get
    End Property
End Class
