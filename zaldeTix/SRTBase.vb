''' <summary>
''' One connected SRT socket. The socket is closed by CloseSocket or on Dispose; after that
''' Receive and Send fail.
''' </summary>
Public MustInherit Class SRTBase
    Inherits VCBase

    Private m_Socket As Integer

    Public Sub New(sck As Integer)
        m_Socket = sck
    End Sub

    Public MustOverride Function IsConnected() As Boolean

    ''' <summary>
    ''' Blocks until one message arrives and returns its length, or -1 once the connection is
    ''' broken or closed.
    ''' </summary>
    Protected Function Receive(buf As IntPtr, len As Integer) As Integer
        Return SRT.srt_recvmsg(m_Socket, buf, len)
    End Function

    ''' <summary>
    ''' Sends one message and returns its length, or -1 on failure.
    ''' </summary>
    Protected Function Send(buf() As Byte, len As Integer) As Integer
        Return SRT.srt_sendmsg2(m_Socket, buf, len, IntPtr.Zero)
    End Function

    Protected Sub CloseSocket()
        Dim sck As Integer = m_Socket
        m_Socket = SRT.SRT_INVALID_SOCK
        If sck <> SRT.SRT_INVALID_SOCK Then SRT.srt_close(sck)
    End Sub

    ''' <summary>
    ''' clear starts the interval counters again; instantaneous asks for current rather than
    ''' averaged values. An empty record once the socket is gone.
    ''' </summary>
    Public Function GetStatistics(clear As Boolean, instantaneous As Boolean) As SRT.SRT_TRACEBSTATS
        Dim stats As New SRT.SRT_TRACEBSTATS
        SRT.srt_bistats(m_Socket, stats, If(clear, 1, 0), If(instantaneous, 1, 0))
        Return stats
    End Function

    Protected Overrides Sub DisposeInternal()
        CloseSocket()
        MyBase.DisposeInternal()
    End Sub
End Class
