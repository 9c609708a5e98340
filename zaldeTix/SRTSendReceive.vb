Imports System.Net
Imports System.Text
Imports System.Threading

''' <summary>
''' Keeps one SRT connection for SRT.CreateInstance. A worker thread connects (caller), accepts
''' (listener) or meets the peer (rendezvous), then wraps the socket in an SRTDecoder (receiver) or
''' an SRTSend (sender). When that connection ends it is disposed and the thread connects again.
''' Events of the decoder are passed on with this object as sender.
''' </summary>
Public Class SRTSendReceive
    Inherits VCBase

    Public Event DataArrived(sender As Object, e As DataArrivedEventArgs)
    Public Event FrameArrived(sender As Object, e As FrameArrivedEventArgs)
    Public Event SamplesArrived(sender As Object, e As SamplesArrivedEventArgs)

    Private m_Type As SRTConnectionType
    Private m_LocalEP As IPEndPoint
    Private m_RemoteEP As IPEndPoint
    Private m_LatencyMS As Integer
    Private m_PassPhrase As String
    Private m_KeyLength As Integer
    Private m_StreamId As String
    Private m_Receiver As Boolean
    Private m_Bandwidth As Long
    Private m_Device As VCDevice

    Private WithEvents m_Thread As VCThread
    Private m_Socket As SRTBase
    Private m_Listener As Integer = SRT.SRT_INVALID_SOCK
    Private m_Pending As Integer = SRT.SRT_INVALID_SOCK
    Private m_DataEnabled As Boolean

    ''' <summary>
    ''' Pause after a failed attempt before the next one, in milliseconds.
    ''' </summary>
    Private Const RETRY_DELAY As Integer = 1000

    ''' <summary>
    ''' Packets in flight and in the receive buffer: a second of 1080p at 25 frames a second.
    ''' </summary>
    Private Const RECEIVE_WINDOW As Integer = 80000

    Friend Sub New(connectionType As SRTConnectionType, localEP As IPEndPoint, remoteEP As IPEndPoint, latencyMS As Integer, passPhrase As String, keyLength As Integer, streamId As String, receiver As Boolean, bandwidth As Long, dev As VCDevice)
        m_Type = connectionType
        m_LocalEP = localEP
        m_RemoteEP = remoteEP
        m_LatencyMS = latencyMS
        m_PassPhrase = passPhrase
        m_KeyLength = keyLength
        m_StreamId = streamId
        m_Receiver = receiver
        m_Bandwidth = bandwidth
        m_Device = dev

        m_Thread = New VCThread()
        m_Thread.StartThread(New ThreadStart(AddressOf ConnectFunc), Nothing)
    End Sub

    ''' <summary>
    ''' The connected socket: an SRTDecoder or an SRTSend, Nothing while not connected.
    ''' </summary>
    Public Function GetSocket() As SRTBase
        Return m_Socket
    End Function

    Public Sub SetDataEnabled(enabled As Boolean)
        m_DataEnabled = enabled
        Dim d As SRTDecoder = TryCast(m_Socket, SRTDecoder)
        If d IsNot Nothing Then d.DataEnabled = enabled
    End Sub

    Public Function GetCurrentVideoCodec() As TSCodec
        Dim d As SRTDecoder = TryCast(m_Socket, SRTDecoder)
        If d IsNot Nothing Then Return d.CurrentVideoCodec
        Return TSCodec.None
    End Function

    Private Sub ConnectFunc()
        Dim s As SRTBase = m_Socket
        If s IsNot Nothing Then
            If s.IsConnected() Then
                Thread.Sleep(100)
                Return
            End If
            m_Socket = Nothing
            s.Dispose()
            VCLogging.WriteInfo("SRT.Disconnected")
        End If

        Dim sck As Integer = Connect()
        If sck = SRT.SRT_INVALID_SOCK Then Return

        VCLogging.WriteInfo("SRT.Connected: " + m_Type.ToString())
        If m_Receiver Then
            Dim d As New SRTDecoder(sck, m_Device, m_LatencyMS)
            d.DataEnabled = m_DataEnabled
            AddHandler d.DataArrived, AddressOf OnDecoderDataArrived
            AddHandler d.FrameArrived, AddressOf OnDecoderFrameArrived
            AddHandler d.SamplesArrived, AddressOf OnDecoderSamplesArrived
            AddHandler d.ThreadException, AddressOf OnSocketThreadException
            m_Socket = d
        Else
            Dim d As New SRTSend(sck)
            AddHandler d.ThreadException, AddressOf OnSocketThreadException
            m_Socket = d
        End If
    End Sub

    ''' <summary>
    ''' Returns the connected socket, or SRT_INVALID_SOCK when the thread is exiting. A failed
    ''' attempt throws after a pause, so the error is reported and the next pass tries again.
    ''' </summary>
    Private Function Connect() As Integer
        Dim sck As Integer = SRT.SRT_INVALID_SOCK
        Dim stage As String = "Connect"
        Try
            Select Case m_Type
                Case SRTConnectionType.Listener
                    If m_Listener = SRT.SRT_INVALID_SOCK Then
                        stage = "Bind"
                        Dim l As Integer = CreateSocket()
                        m_Listener = l
                        Dim sa() As Byte = SRT.ToSockAddr(m_LocalEP)
                        If SRT.srt_bind(l, sa, sa.Length) < 0 OrElse SRT.srt_listen(l, 1) < 0 Then
                            m_Listener = SRT.SRT_INVALID_SOCK
                            SRT.srt_close(l)
                            Fail(stage)
                        End If
                    End If
                    stage = "Accept"
                    ' Dispose may have run after the last connection broke and before this pass
                    ' made a new listener, which it then never closed: nothing would wake the accept.
                    If m_Thread.IsThreadExited Then
                        SRT.srt_close(m_Listener)
                        m_Listener = SRT.SRT_INVALID_SOCK
                        Return SRT.SRT_INVALID_SOCK
                    End If
                    sck = SRT.srt_accept(m_Listener, IntPtr.Zero, IntPtr.Zero)
                    If sck = SRT.SRT_INVALID_SOCK Then Fail(stage)

                Case SRTConnectionType.Caller
                    sck = CreateSocket()
                    m_Pending = sck
                    Dim zero As Integer = 0
                    SRT.srt_setsockflag(sck, SRT.SRT_SOCKOPT.SRTO_RCVSYN, zero, 4)
                    Dim sa() As Byte = SRT.ToSockAddr(m_RemoteEP)
                    If SRT.srt_connect(sck, sa, sa.Length) < 0 Then Fail(stage)
                    If Not WaitConnected(sck) Then Fail(stage, sck)

                Case SRTConnectionType.Rendezvous
                    sck = CreateSocket()
                    m_Pending = sck
                    Dim one As Integer = 1, zero As Integer = 0
                    SRT.srt_setsockflag(sck, SRT.SRT_SOCKOPT.SRTO_RENDEZVOUS, one, 4)
                    SRT.srt_setsockflag(sck, SRT.SRT_SOCKOPT.SRTO_RCVSYN, zero, 4)
                    Dim la() As Byte = SRT.ToSockAddr(m_LocalEP)
                    Dim ra() As Byte = SRT.ToSockAddr(m_RemoteEP)
                    If SRT.srt_rendezvous(sck, la, la.Length, ra, ra.Length) < 0 Then Fail(stage)
                    If Not WaitConnected(sck) Then Fail(stage, sck)
            End Select
            m_Pending = SRT.SRT_INVALID_SOCK
            Return sck
        Catch ex As Exception
            m_Pending = SRT.SRT_INVALID_SOCK
            If sck <> SRT.SRT_INVALID_SOCK And m_Type <> SRTConnectionType.Listener Then SRT.srt_close(sck)
            If m_Thread.IsThreadExited Then Return SRT.SRT_INVALID_SOCK
            Thread.Sleep(RETRY_DELAY)
            Throw
        End Try
    End Function

    Private Sub Fail(stage As String, Optional sck As Integer = SRT.SRT_INVALID_SOCK)
        Throw New VCException("SRT." + stage + ": " + If(sck = SRT.SRT_INVALID_SOCK, SRT.GetLastError(), SRT.GetRejectReason(sck)))
    End Sub

    ''' <summary>
    ''' Caller and rendezvous sockets connect without blocking and their state is polled, so that
    ''' Dispose need not wait for the connect timeout. Once connected the socket blocks again.
    ''' </summary>
    Private Function WaitConnected(sck As Integer) As Boolean
        While Not m_Thread.IsThreadExited
            Dim state As Integer = SRT.srt_getsockstate(sck)
            If state = SRT.SRTS_CONNECTED Then
                Dim one As Integer = 1
                SRT.srt_setsockflag(sck, SRT.SRT_SOCKOPT.SRTO_RCVSYN, one, 4)
                Return True
            End If
            If state > SRT.SRTS_CONNECTED Then Return False
            Thread.Sleep(20)
        End While
        Return False
    End Function

    ''' <summary>
    ''' A new socket with the options that must be set before connecting. Accepted sockets take
    ''' them from the listener.
    ''' </summary>
    Private Function CreateSocket() As Integer
        Dim sck As Integer = SRT.srt_create_socket()
        If sck = SRT.SRT_INVALID_SOCK Then Fail("CreateSocket")

        Dim latency As Integer = m_LatencyMS
        SRT.srt_setsockflag(sck, SRT.SRT_SOCKOPT.SRTO_LATENCY, latency, 4)

        ' The stand-in codec carries pictures uncompressed, so a receiver must hold the latency's
        ' worth of a high packet rate: flow window and receive buffer are sized for it.
        Dim window As Integer = RECEIVE_WINDOW
        SRT.srt_setsockflag(sck, SRT.SRT_SOCKOPT.SRTO_FC, window, 4)
        Dim rcvbuf As Integer = RECEIVE_WINDOW * 1456
        SRT.srt_setsockflag(sck, SRT.SRT_SOCKOPT.SRTO_RCVBUF, rcvbuf, 4)

        If m_Bandwidth > 0 Then
            Dim maxbw As Long = m_Bandwidth \ 8
            SRT.srt_setsockflag(sck, SRT.SRT_SOCKOPT.SRTO_MAXBW, maxbw, 8)
        End If

        If Not String.IsNullOrEmpty(m_PassPhrase) Then
            Dim pass() As Byte = Encoding.ASCII.GetBytes(m_PassPhrase)
            If SRT.srt_setsockflag(sck, SRT.SRT_SOCKOPT.SRTO_PASSPHRASE, pass, pass.Length) < 0 Then
                SRT.srt_close(sck)
                Fail("PassPhrase")
            End If
            If m_KeyLength > 0 Then
                Dim keyLength As Integer = m_KeyLength
                SRT.srt_setsockflag(sck, SRT.SRT_SOCKOPT.SRTO_PBKEYLEN, keyLength, 4)
            End If
        End If

        If Not String.IsNullOrEmpty(m_StreamId) Then
            Dim sid() As Byte = Encoding.UTF8.GetBytes(m_StreamId)
            SRT.srt_setsockflag(sck, SRT.SRT_SOCKOPT.SRTO_STREAMID, sid, sid.Length)
        End If
        Return sck
    End Function

    Private Sub OnDecoderDataArrived(sender As Object, e As DataArrivedEventArgs)
        RaiseEvent DataArrived(Me, e)
    End Sub

    Private Sub OnDecoderFrameArrived(sender As Object, e As FrameArrivedEventArgs)
        RaiseEvent FrameArrived(Me, e)
    End Sub

    Private Sub OnDecoderSamplesArrived(sender As Object, e As SamplesArrivedEventArgs)
        RaiseEvent SamplesArrived(Me, e)
    End Sub

    Private Sub OnSocketThreadException(sender As Object, e As VCExceptionEventArgs)
        OnThreadException(e.Exception, e.Source)
    End Sub

    Private Sub m_Thread_ThreadException(sender As Object, e As VCExceptionEventArgs) Handles m_Thread.ThreadException
        OnThreadException(e.Exception, "SRT.Connection")
    End Sub

    ''' <summary>
    ''' Closing the listener or the socket being connected ends a blocked accept or connect, so
    ''' the thread can exit before the connection is disposed.
    ''' </summary>
    Protected Overrides Sub DisposeInternal()
        If m_Thread IsNot Nothing Then m_Thread.BeginThreadExit()
        Dim l As Integer = m_Listener
        m_Listener = SRT.SRT_INVALID_SOCK
        If l <> SRT.SRT_INVALID_SOCK Then SRT.srt_close(l)
        Dim p As Integer = m_Pending
        If p <> SRT.SRT_INVALID_SOCK Then SRT.srt_close(p)
        If m_Thread IsNot Nothing Then m_Thread.Dispose() : m_Thread = Nothing

        Dim s As SRTBase = m_Socket
        m_Socket = Nothing
        If s IsNot Nothing Then s.Dispose()
        MyBase.DisposeInternal()
    End Sub
End Class
