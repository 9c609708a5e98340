' Muxes encoded H.264 or HEVC video and AAC audio into an MPEG transport stream through a native
' library, handing the output to PacketEncoded subscribers. Callers push raw frames and samples
' with WriteFrame and WriteSamples, which go straight to the video and audio encoders. A
' background thread running MuxProc pulls encoded output from both and writes it to the muxer. The
' muxer's write callback raises the event with each chunk. The constructor validates the format
' and creates the muxer, then the encoders, then the thread; disposal tears these down in the
' opposite direction.
Imports zaldeTix.calneRelCodecLibrary

''' <summary>
''' Pairs the muxer's byte array with the length it reported for that chunk.
''' </summary>
Public Class TSPacketEventArgs
    Inherits EventArgs

    Private m_Buffer() As Byte
    Public ReadOnly Property Buffer() As Byte()
        Get
            Return m_Buffer
        End Get
    End Property

    Private m_BufferLength As Integer
    Public ReadOnly Property BufferLength() As Integer
        Get
            Return m_BufferLength
        End Get
    End Property

    Public Sub New(b As Byte(), len As Integer)
        m_Buffer = b
        m_BufferLength = len
    End Sub
End Class

Public Class TSEncoder
    Inherits VCBase

    Private m_WriteFunc As calneRelCodecLibrary.write_packet
    Private m_pWriteFunc As IntPtr
    Private m_Instance As IntPtr

    Private m_VideoIndex As Integer
    Private m_AudioIndex As Integer
    Private m_Format As TSFormat
    Private m_VideoEncoder As VCVideoEncoderBase
    Private m_AudioEncoder As VCAudioEncoderBase

    Private WithEvents m_Thread As VCThread

    ''' <summary>
    ''' Raised from write_packet whenever the muxer hands over output.
    ''' </summary>
    Public Event PacketEncoded(sender As Object, e As TSPacketEventArgs)

    Protected Sub OnPacketEncoded(buf() As Byte, len As Integer)
        Dim arg As New TSPacketEventArgs(buf, len)
        RaiseEvent PacketEncoded(Me, arg)
    End Sub

    ''' <summary>
    ''' Runs on the VCThread and alternates between the two encoders until neither has anything
    ''' ready.
    ''' </summary>
    Private Sub MuxProc()

        Dim f As VCFrame = Nothing
        Dim s As VCData = Nothing
        Dim hasFrames As Boolean

        Do

            If m_Thread.IsThreadExited Then
                Exit Sub
            End If

            hasFrames = False

            ' Each pass writes at most one video frame and one audio packet, interleaving the
            ' streams; the frame is released even if writing fails.
            If m_VideoEncoder.ReadFrame(f) Then
                hasFrames = True
                Try
                    WriteFrameInternal(f)
                Finally
                    f.Release()
                End Try
            End If

            s = m_AudioEncoder.ReadSamples
            If s IsNot Nothing Then
                hasFrames = True
                WriteSampleInternal(s)
            End If

        Loop While hasFrames

        ' Once both encoders come back empty the loop ends and the thread pauses 4 ms before
        ' returning.
        Threading.Thread.Sleep(4)
    End Sub

    ''' <summary>
    ''' Rejects formats outside what the muxer and encoders are set up for: AAC only, H.264 or HEVC,
    ''' 44100 or 48000 Hz, at most 8 channels, and both dimensions divisible by 4.
    ''' </summary>
    Public Sub New(fmt As TSFormat, dev As VCDevice)

        If fmt.Channels > 8 Then
            Throw New VCException("This encoder supports a maximum of 8 channels Of audio.")
        End If
        If fmt.AudioCodec <> TSCodec.AAC Then
            Throw New VCException("Audio codec not supported.")
        End If
        If fmt.VideoCodec <> TSCodec.H264 And fmt.VideoCodec <> TSCodec.HEVC Then
            Throw New VCException("Video codec not supported.")
        End If
        If fmt.SampleRate <> 44100 And fmt.SampleRate <> 48000 Then
            Throw New VCException("Sample rate not supported.")
        End If
        If fmt.Size.Width Mod 4 <> 0 Or fmt.Size.Height Mod 4 <> 0 Then
            Throw New VCException("Resolution not supported: " + fmt.Size.ToString)
        End If
        ' Bandwidth floors are written into fmt itself, so the caller's TSFormat object sees the
        ' raised values.
        If fmt.AudioBandwidth < 64000 Then
            fmt.AudioBandwidth = 64000
        End If
        If fmt.VideoBandwidth < 100000 Then
            fmt.VideoBandwidth = 100000
        End If

        m_Instance = calneRelCodecLibrary.FF_CreateInstance()
        If m_Instance = IntPtr.Zero Then
            Throw New VCException("Could not create TS Muxer.")
        End If

        ' The delegate is stored in a field so it stays alive for as long as the native muxer
        ' holds its function pointer.
        m_WriteFunc = AddressOf write_packet
        m_pWriteFunc = Runtime.InteropServices.Marshal.GetFunctionPointerForDelegate(m_WriteFunc)

        Dim res As Integer
        ' Output goes to write_packet; a nonzero result aborts construction with the code in the
        ' message.
        res = calneRelCodecLibrary.FF_SetOutputFormat(m_Instance, "mpegts", GetCodecName(fmt.VideoCodec), GetCodecName(fmt.AudioCodec), fmt.SampleRate, IntPtr.Zero, 1316, m_pWriteFunc)
        If res <> 0 Then
            Throw New VCException("Could not initialize TS Muxer: " & res)
        End If

        ' Fixed stream indexes passed to FF_WriteFormat: audio 0, video 1.
        m_VideoIndex = 1
        m_AudioIndex = 0

        m_Format = fmt

        If fmt.VideoCodec = TSCodec.HEVC Then

            m_VideoEncoder = New VCHEVCEncoder(dev)

        ElseIf fmt.VideoCodec = TSCodec.H264 Then

            m_VideoEncoder = New VC264Encoder(dev)

        End If

        m_VideoEncoder.Initialize(New VCVideoProfile("Custom", fmt.Size, fmt.FrameRate, fmt.VideoBandwidth, fmt.KeyFrameInterval, fmt.VideoProfile))

        ' More than 4 channels goes to the FAAC-based encoder, and up to 4 to VCAACEncoder; both
        ' are asked for ADTS-framed AAC.
        If fmt.Channels > 4 Then
            m_AudioEncoder = New FAACEncoder(fmt.SampleRate, fmt.Channels, fmt.AudioBandwidth, True)
        Else
            m_AudioEncoder = New VCAACEncoder(fmt.SampleRate, fmt.Channels, fmt.AudioBandwidth, True)
        End If

        ' The thread starts only after the muxer and both encoders exist, because MuxProc reads
        ' from them straight away.
        m_Thread = New VCThread
        m_Thread.StartThread(AddressOf MuxProc, Nothing)

        VCLogging.WriteInfo("TS.NewEncoder: " + fmt.Size.ToString + "," &
                           fmt.FrameRate & "," &
                           fmt.VideoBandwidth & "," &
                           fmt.KeyFrameInterval & "," &
                           fmt.AudioBandwidth & "," &
                           fmt.SampleRate & "," &
                           fmt.Channels)


    End Sub

    ''' <summary>
    ''' The muxing thread is disposed first so it no longer touches the encoders or the native
    ''' instance when they are released below.
    ''' </summary>
    Protected Overrides Sub DisposeInternal()

        If m_Thread IsNot Nothing Then
            Call m_Thread.Dispose()
        End If

        If m_VideoEncoder IsNot Nothing Then
            Call m_VideoEncoder.Dispose()
            m_VideoEncoder = Nothing
        End If

        If m_AudioEncoder IsNot Nothing Then
            Call m_AudioEncoder.Dispose()
            m_AudioEncoder = Nothing
        End If

        If m_Instance <> IntPtr.Zero Then
            Call calneRelCodecLibrary.FF_DestroyInstance(m_Instance)
            m_Instance = IntPtr.Zero
        End If

        MyBase.DisposeInternal()
    End Sub

    Private Function GetCodecName(c As TSCodec) As String
        Select Case c
            Case TSCodec.H264
                Return "h264"
            Case TSCodec.AAC
                Return "aac"
            Case TSCodec.HEVC
                Return "hevc"
            Case Else
                Throw New VCException("Codec not supported")
        End Select
    End Function

    ''' <summary>
    ''' Callback invoked by the native muxer with each chunk of TS output; it forwards the bytes to
    ''' PacketEncoded and always reports success with 0.
    ''' </summary>
    Private Function write_packet(opaque As IntPtr, ByVal buf() As Byte, ByVal buflen As Integer) As Integer
        OnPacketEncoded(buf, buflen)
        Return 0
    End Function

    Private Sub WriteFrameInternal(f As VCFrame)

        Dim buf As VCBuffer = f.GetBuffer(0)
        Dim data As IntPtr = buf.LockBuffer

        Try

            Dim len As Integer = buf.CurrentLength
            ' Frame timestamps in 100-ns units become 90 kHz ticks: 10000000, one second, gives
            ' 90000.
            Dim ts As Long = CLng(f.Timestamp * 90000 / 10000000)
            Dim key As Integer = 0

            If f.KeyFrame Then
                key = 1
            End If

            Dim res As Integer
            res = calneRelCodecLibrary.FF_WriteFormat(m_Instance, m_VideoIndex, data, len, key, ts, ts, 0)

            If res < 0 Then
                Throw New VCException("SRT Write Video Error: " & res)
            End If

        Finally

            ' Unlocked in Finally so a write error does not leave the buffer locked.
            buf.UnlockBuffer()
        End Try
    End Sub


    Private Sub WriteSampleInternal(f As VCData)

        Dim ts = f.Timestamp
        ' Audio timestamps are taken as sample counts and rescaled to 90 kHz: 1024 samples at
        ' 48000 Hz gives 1920.
        ts = CLng((f.Timestamp * 90000) / m_Format.SampleRate)
        Dim res As Integer
        res = calneRelCodecLibrary.FF_WriteFormat(m_Instance, m_AudioIndex, f.Data, f.DataLength, 0, ts, ts, 0)
        If res < 0 Then
            Throw New Exception("SRT Write Audio Error: " & res)
        End If

    End Sub

    Public Function GetFrame() As VCFrame
        Return m_VideoEncoder.GetFrame
    End Function

    Public Function WriteFrame(f As VCFrame) As Boolean
        Return m_VideoEncoder.WriteFrame(f)
    End Function

    Public Function WriteSamples(s As VCSample) As Boolean
        Return m_AudioEncoder.WriteSamples(s)
    End Function


    ''' <summary>
    ''' Exceptions on the muxing thread are reported under the source name TSEncoder.Mux.
    ''' </summary>
    Private Sub m_Thread_ThreadException(sender As Object, e As VCExceptionEventArgs) Handles m_Thread.ThreadException
        OnThreadException(e.Exception, "TSEncoder.Mux")
    End Sub

    Public Sub ForceKeyFrame()

        m_VideoEncoder.ForceKeyFrame()

    End Sub
End Class
