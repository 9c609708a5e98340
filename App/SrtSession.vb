Imports System.Threading
Imports zaldeTix

''' <summary>
''' One SRT output: the renderer's frames and samples go through a TSEncoder, and the transport
''' stream it muxes is written to the SRT connection while one is up (caller, listener or
''' rendezvous, as the settings say). Errors go to the output.
''' </summary>
Friend Class SrtSession
    Implements IDisposable

    Private _settings As SRTSettings
    Private _renderer As ProgramRenderer
    Private _output As SrtOutput
    Private _encoder As TSEncoder
    Private _srt As SRTSendReceive
    Private _thread As Thread
    Private _running As Boolean

    Public Sub New(renderer As ProgramRenderer, settings As SRTSettings, output As SrtOutput)
        Start(renderer, settings, output)
    End Sub

    Public ReadOnly Property Settings As SRTSettings
        Get
            Return _settings
        End Get
    End Property

    Public Function IsConnected() As Boolean
        Dim srt As SRTSendReceive = _srt
        If srt Is Nothing Then Return False
        Dim sck As SRTBase = srt.GetSocket()
        Return sck IsNot Nothing AndAlso sck.IsConnected()
    End Function

    ''' <summary>
    ''' The encoder and connection are made again with the new settings.
    ''' </summary>
    Public Sub ChangeStreamSettings(renderer As ProgramRenderer, settings As SRTSettings, output As SrtOutput)
        StopSession()
        Start(renderer, settings, output)
    End Sub

    ''' <summary>
    ''' The connection's statistics; an empty record while nothing is connected.
    ''' </summary>
    Public Function GetStatistics(clear As Boolean) As SRT.SRT_TRACEBSTATS
        Dim srt As SRTSendReceive = _srt
        Dim sck As SRTBase = Nothing
        If srt IsNot Nothing Then sck = srt.GetSocket()
        If sck Is Nothing Then Return New SRT.SRT_TRACEBSTATS
        Return sck.GetStatistics(clear, True)
    End Function

    ''' <summary>
    ''' The video is not capped: the encoder's pictures may exceed the video bandwidth, so the
    ''' connection is opened without a bandwidth limit. Encoders work in system memory.
    ''' </summary>
    Private Sub Start(renderer As ProgramRenderer, settings As SRTSettings, output As SrtOutput)
        _settings = settings
        _renderer = renderer
        _output = output

        Dim fmt As New TSFormat
        fmt.VideoCodec = settings.VideoCodec
        fmt.Size = New VCSize(renderer.Size.Width, renderer.Size.Height)
        fmt.FrameRate = renderer.FrameRate
        fmt.VideoBandwidth = settings.VideoBandwidth
        fmt.AudioCodec = TSCodec.AAC
        fmt.SampleRate = renderer.SampleRate
        fmt.Channels = renderer.Channels
        fmt.AudioBandwidth = settings.AudioBandwidth
        fmt.KeyFrameInterval = renderer.FrameRate * 2
        _encoder = New TSEncoder(fmt, Nothing)
        AddHandler _encoder.PacketEncoded, AddressOf OnPacketEncoded
        AddHandler _encoder.ThreadException, AddressOf OnThreadException

        _srt = SRT.CreateInstance(settings.Type, settings.Source, settings.Destination, settings.LatencyMS, settings.PassPhrase, settings.KeyLengthBytes, settings.StreamID, False, 0, Nothing)
        AddHandler _srt.ThreadException, AddressOf OnThreadException
        output.Session = Me

        _running = True
        _thread = New Thread(AddressOf SendLoop) With {.IsBackground = True, .Name = "SRT Output"}
        _thread.Start()
    End Sub

    ''' <summary>
    ''' One frame and its samples per frame interval. Frame timestamps are in 100 ns units, sample
    ''' timestamps count samples.
    ''' </summary>
    Private Sub SendLoop()
        Dim clock As Stopwatch = Stopwatch.StartNew()
        Dim frames As Long = 0
        Dim samples As Long = 0
        Dim position As Long = -1
        Try
            While _running
                Dim frame As VCFrame = _encoder.GetFrame()
                Try
                    _renderer.ReadFrame(frame)
                    frame.Timestamp = frames * 10000000 \ _renderer.FrameRate
                    frame.KeyFrame = True
                    _encoder.WriteFrame(frame)
                Finally
                    frame.Release()
                End Try
                frames += 1

                Dim count As Integer = CInt(frames * _renderer.SampleRate \ _renderer.FrameRate - samples)
                Dim s As VCSample = _renderer.ReadSamples(count, position)
                s.Timestamp = samples
                _encoder.WriteSamples(s)
                samples += count

                Dim wait As Long = frames * 1000 \ _renderer.FrameRate - clock.ElapsedMilliseconds
                If wait > 0 Then Thread.Sleep(CInt(wait))
            End While
        Catch ex As Exception
            _output.OnError(New VCExceptionEventArgs(ex, "SRT.Send"))
        End Try
    End Sub

    Private Sub OnPacketEncoded(sender As Object, e As TSPacketEventArgs)
        Dim srt As SRTSendReceive = _srt
        If srt Is Nothing Then Return
        Dim sck As SRTSend = TryCast(srt.GetSocket(), SRTSend)
        If sck IsNot Nothing Then sck.Write(e.Buffer, e.BufferLength)
    End Sub

    Private Sub OnThreadException(sender As Object, e As VCExceptionEventArgs)
        _output.OnError(e)
    End Sub

    Private Sub StopSession()
        _running = False
        If _thread IsNot Nothing Then _thread.Join() : _thread = Nothing
        If _encoder IsNot Nothing Then _encoder.Dispose() : _encoder = Nothing
        If _srt IsNot Nothing Then _srt.Dispose() : _srt = Nothing
        If _output IsNot Nothing AndAlso _output.Session Is Me Then _output.Session = Nothing
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        StopSession()
    End Sub

End Class
