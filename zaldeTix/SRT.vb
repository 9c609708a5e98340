Imports System.Net
Imports System.Runtime.InteropServices

''' <summary>
''' Entry point of the SRT layer, over the SRT library (libsrt 1.5; "srt", mapped to
''' libsrt.so.1.5 off Windows by zaldeTix.dll.config). CreateInstance starts the library once.
''' </summary>
Public Class SRT

    ''' <summary>
    ''' The library's statistics record (SRT_TRACEBSTATS, libsrt 1.5 layout).
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Public Structure SRT_TRACEBSTATS
        ''' <summary>
        ''' Field order and widths must match the native record exactly, because srt_bistats writes
        ''' into it by position: Long is a 64-bit count, Integer a 32-bit count and ULong an
        ''' unsigned 64-bit byte total, so reordering or retyping one field shifts every field after
        ''' it.
        ''' </summary>
        Public msTimeStamp As Long
        Public pktSentTotal As Long
        Public pktRecvTotal As Long
        Public pktSndLossTotal As Integer
        Public pktRcvLossTotal As Integer
        Public pktRetransTotal As Integer
        Public pktSentACKTotal As Integer
        Public pktRecvACKTotal As Integer
        Public pktSentNAKTotal As Integer
        Public pktRecvNAKTotal As Integer
        Public usSndDurationTotal As Long
        Public pktSndDropTotal As Integer
        Public pktRcvDropTotal As Integer
        Public pktRcvUndecryptTotal As Integer
        Public byteSentTotal As ULong
        Public byteRecvTotal As ULong
        Public byteRcvLossTotal As ULong
        Public byteRetransTotal As ULong
        Public byteSndDropTotal As ULong
        Public byteRcvDropTotal As ULong
        Public byteRcvUndecryptTotal As ULong
        ''' <summary>
        ''' From here the counters without Total cover the current interval, which GetStatistics
        ''' restarts when clear is True; the Total fields keep counting.
        ''' </summary>
        Public pktSent As Long
        Public pktRecv As Long
        Public pktSndLoss As Integer
        Public pktRcvLoss As Integer
        Public pktRetrans As Integer
        Public pktRcvRetrans As Integer
        Public pktSentACK As Integer
        Public pktRecvACK As Integer
        Public pktSentNAK As Integer
        Public pktRecvNAK As Integer
        Public mbpsSendRate As Double
        Public mbpsRecvRate As Double
        Public usSndDuration As Long
        Public pktReorderDistance As Integer
        Public pktRcvAvgBelatedTime As Double
        Public pktRcvBelated As Long
        Public pktSndDrop As Integer
        Public pktRcvDrop As Integer
        Public pktRcvUndecrypt As Integer
        Public byteSent As ULong
        Public byteRecv As ULong
        Public byteRcvLoss As ULong
        Public byteRetrans As ULong
        Public byteSndDrop As ULong
        Public byteRcvDrop As ULong
        Public byteRcvUndecrypt As ULong
        Public usPktSndPeriod As Double
        Public pktFlowWindow As Integer
        Public pktCongestionWindow As Integer
        Public pktFlightSize As Integer
        Public msRTT As Double
        Public mbpsBandwidth As Double
        Public byteAvailSndBuf As Integer
        Public byteAvailRcvBuf As Integer
        Public mbpsMaxBW As Double
        Public byteMSS As Integer
        Public pktSndBuf As Integer
        Public byteSndBuf As Integer
        Public msSndBuf As Integer
        Public msSndTsbPdDelay As Integer
        Public pktRcvBuf As Integer
        Public byteRcvBuf As Integer
        Public msRcvBuf As Integer
        Public msRcvTsbPdDelay As Integer
        Public pktSndFilterExtraTotal As Integer
        Public pktRcvFilterExtraTotal As Integer
        Public pktRcvFilterSupplyTotal As Integer
        Public pktRcvFilterLossTotal As Integer
        Public pktSndFilterExtra As Integer
        Public pktRcvFilterExtra As Integer
        Public pktRcvFilterSupply As Integer
        Public pktRcvFilterLoss As Integer
        Public pktReorderTolerance As Integer
        Public pktSentUniqueTotal As Long
        Public pktRecvUniqueTotal As Long
        Public byteSentUniqueTotal As ULong
        Public byteRecvUniqueTotal As ULong
        Public pktSentUnique As Long
        Public pktRecvUnique As Long
        Public byteSentUnique As ULong
        Public byteRecvUnique As ULong
    End Structure

    ''' <summary>
    ''' Besides being the failure result of srt_create_socket and srt_accept, this value marks "no
    ''' socket" in SRTBase and SRTSendReceive, where a field is swapped to it before closing so that
    ''' a second close is skipped.
    ''' </summary>
    Friend Const SRT_INVALID_SOCK As Integer = -1

    ''' <summary>
    ''' WaitConnected treats this state as success, any higher state as a failed or closed socket,
    ''' and any lower one as still connecting.
    ''' </summary>
    Friend Const SRTS_CONNECTED As Integer = 5

    ''' <summary>
    ''' The numbers must equal the library's own option identifiers; only the options this code sets
    ''' are listed.
    ''' </summary>
    Friend Enum SRT_SOCKOPT
        SRTO_RCVSYN = 2
        SRTO_FC = 4
        SRTO_RCVBUF = 6
        SRTO_RENDEZVOUS = 12
        SRTO_MAXBW = 16
        SRTO_LATENCY = 23
        SRTO_PASSPHRASE = 26
        SRTO_PBKEYLEN = 27
        SRTO_STREAMID = 46
    End Enum

    Private Const SRT_LIB As String = "srt"

    <DllImport(SRT_LIB)> Friend Shared Function srt_startup() As Integer
    End Function
    <DllImport(SRT_LIB)> Friend Shared Function srt_create_socket() As Integer
    End Function
    ''' <summary>
    ''' The three overloads pass an option by size: Integer for 4-byte options, Long for the 8-byte
    ''' SRTO_MAXBW, and a byte array for passphrase and stream ID; optlen must match what is passed.
    ''' </summary>
    <DllImport(SRT_LIB)> Friend Shared Function srt_setsockflag(u As Integer, opt As SRT_SOCKOPT, ByRef optval As Integer, optlen As Integer) As Integer
    End Function
    <DllImport(SRT_LIB)> Friend Shared Function srt_setsockflag(u As Integer, opt As SRT_SOCKOPT, ByRef optval As Long, optlen As Integer) As Integer
    End Function
    <DllImport(SRT_LIB)> Friend Shared Function srt_setsockflag(u As Integer, opt As SRT_SOCKOPT, optval() As Byte, optlen As Integer) As Integer
    End Function
    <DllImport(SRT_LIB)> Friend Shared Function srt_bind(u As Integer, name() As Byte, namelen As Integer) As Integer
    End Function
    <DllImport(SRT_LIB)> Friend Shared Function srt_listen(u As Integer, backlog As Integer) As Integer
    End Function
    ''' <summary>
    ''' Both zero pointers skip returning the peer address; the call blocks until a peer connects or
    ''' the listener is closed.
    ''' </summary>
    <DllImport(SRT_LIB)> Friend Shared Function srt_accept(u As Integer, addr As IntPtr, addrlen As IntPtr) As Integer
    End Function
    <DllImport(SRT_LIB)> Friend Shared Function srt_connect(u As Integer, name() As Byte, namelen As Integer) As Integer
    End Function
    <DllImport(SRT_LIB)> Friend Shared Function srt_rendezvous(u As Integer, localName() As Byte, localNameLen As Integer, remoteName() As Byte, remoteNameLen As Integer) As Integer
    End Function
    <DllImport(SRT_LIB)> Friend Shared Function srt_close(u As Integer) As Integer
    End Function
    ''' <summary>
    ''' IntPtr.Zero passes no message control block, so defaults apply.
    ''' </summary>
    <DllImport(SRT_LIB)> Friend Shared Function srt_sendmsg2(u As Integer, buf() As Byte, len As Integer, mctrl As IntPtr) As Integer
    End Function
    ''' <summary>
    ''' The caller owns buf, which must hold at least len bytes of unmanaged memory.
    ''' </summary>
    <DllImport(SRT_LIB)> Friend Shared Function srt_recvmsg(u As Integer, buf As IntPtr, len As Integer) As Integer
    End Function
    ''' <summary>
    ''' clear and instantaneous go over as 0 or 1 integers.
    ''' </summary>
    <DllImport(SRT_LIB)> Friend Shared Function srt_bistats(u As Integer, ByRef perf As SRT_TRACEBSTATS, clear As Integer, instantaneous As Integer) As Integer
    End Function
    <DllImport(SRT_LIB)> Friend Shared Function srt_getsockstate(u As Integer) As Integer
    End Function
    ''' <summary>
    ''' These return pointers to text the library keeps; the wrappers below copy it into a managed
    ''' string and do not free the pointer.
    ''' </summary>
    <DllImport(SRT_LIB)> Private Shared Function srt_getlasterror_str() As IntPtr
    End Function
    <DllImport(SRT_LIB)> Private Shared Function srt_getrejectreason(u As Integer) As Integer
    End Function
    <DllImport(SRT_LIB)> Private Shared Function srt_rejectreason_str(id As Integer) As IntPtr
    End Function

    ''' <summary>
    ''' m_Started turns True only after a successful startup, and the lock makes concurrent
    ''' CreateInstance calls run srt_startup at most once.
    ''' </summary>
    Private Shared m_Started As Boolean
    Private Shared m_StartLock As New Object

    ''' <summary>
    ''' Reports the most recent library error, so it must be read straight after the failing call,
    ''' as SRTSendReceive.Fail does.
    ''' </summary>
    Friend Shared Function GetLastError() As String
        Return Marshal.PtrToStringAnsi(srt_getlasterror_str())
    End Function

    ''' <summary>
    ''' Two steps: the socket's numeric reject reason, then its text; used when a caller or
    ''' rendezvous socket never reached the connected state.
    ''' </summary>
    Friend Shared Function GetRejectReason(u As Integer) As String
        Return Marshal.PtrToStringAnsi(srt_rejectreason_str(srt_getrejectreason(u)))
    End Function

    ''' <summary>
    ''' A sockaddr_in for an IPv4 end point: family, port in network order, address.
    ''' </summary>
    Friend Shared Function ToSockAddr(ep As IPEndPoint) As Byte()
        ' Sixteen bytes is the size of sockaddr_in; the family is a little-endian 16-bit value in
        ' bytes 0 and 1, and bytes 8 to 15 stay zero.
        Dim sa(15) As Byte
        sa(0) = 2 ' AF_INET
        ' Big-endian port: 9000 is &H2328, so byte 2 is &H23 and byte 3 is &H28.
        sa(2) = CByte(ep.Port >> 8)
        sa(3) = CByte(ep.Port And &HFF)
        System.Buffer.BlockCopy(ep.Address.GetAddressBytes(), 0, sa, 4, 4)
        Return sa
    End Function

    ''' <summary>
    ''' Opens an SRT connection of the given type in the background and keeps it: a receiver
    ''' (receiver = True) decodes the incoming transport stream, a sender sends what is written to
    ''' it. latencyMS is the SRT latency and, for a receiver, the presentation delay. bandwidth is
    ''' in bits per second, 0 or less for no limit. The pass phrase and key length apply when the
    ''' pass phrase is set; the stream ID when it is set.
    ''' </summary>
    Public Shared Function CreateInstance(connectionType As SRTConnectionType, localEP As IPEndPoint, remoteEP As IPEndPoint, latencyMS As Integer, passPhrase As String, keyLength As Integer, streamId As String, receiver As Boolean, bandwidth As Long, dev As VCDevice) As SRTSendReceive
        SyncLock m_StartLock
            If Not m_Started Then
                ' A failed startup throws with the library's text and leaves m_Started False, so
                ' the next call tries again.
                If srt_startup() < 0 Then Throw New VCException("SRT.Startup: " + GetLastError())
                m_Started = True
            End If
        End SyncLock
        ' The constructor starts the worker thread at once, so connection failures are reported
        ' later through the returned object's ThreadException rather than thrown here.
        Return New SRTSendReceive(connectionType, localEP, remoteEP, latencyMS, passPhrase, keyLength, streamId, receiver, bandwidth, dev)
    End Function
End Class
