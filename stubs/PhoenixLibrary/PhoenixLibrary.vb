' Stand-in for PhoenixLibrary (the WebRTC call library): a call is carried between two sessions on
' this machine that share a password, one host and one guest. Video frames travel as 32-bit BGRA
' pictures, audio as sample blocks, chat and caller text as typed messages; each end keeps the
' statistics of what it sent and received. The server list comes from the call server setting.
Imports System.Net
Imports System.Security.Cryptography

Namespace PhoenixLibrary

    Public Interface IWebRTCServerProvider
        Function GetServers() As WebRTCServer()
    End Interface

    Public Interface IWebRTCLogProvider
        Sub WriteLog(ByVal message As String, ByVal ex As Exception)
    End Interface

    ''' <summary>
    ''' A STUN or TURN server a session may use.
    ''' </summary>
    Public Class WebRTCServer
        Public Server As String
        Public Username As String
        Public Password As String

        ''' <summary>
        ''' The call server the server list is had from, with its scheme; the program sets it.
        ''' </summary>
        Public Shared BaseAddress As String

        ''' <summary>
        ''' The servers the host offers for the call, one a line.
        ''' </summary>
        Public Shared Function GetServers(ByVal password As String) As String()
            Using client As New WebClient
                Dim text As String = client.DownloadString(BaseAddress & "/servers.ashx?Password=" & Uri.EscapeDataString(password))
                Return text.Split(New Char() {ChrW(13), ChrW(10)}, StringSplitOptions.RemoveEmptyEntries)
            End Using
        End Function
    End Class

    ''' <summary>
    ''' Counters of one direction of one stream (video or audio, send or receive).
    ''' </summary>
    Public Structure WebRTCStatistics
        Public Codec As String
        Public Bytes As Long
        Public BytesPerSecond As Long
        Public EstimatedBitrate As Long
        Public FramesSamples As Long
        Public FramesSamplesPerSecond As Long
        Public FramesSamplesLost As Long
        Public KeyFrames As Long
        Public Packets As Long
        Public PacketsPerSecond As Long
        Public PacketsLost As Long
        Public PacketsLostPerSecond As Long
        Public PacketLossPercent As Double
        Public Latency As Long
        Public ResentPackets As Long
        Public Address As String
        ''' <summary>
        ''' Video: the width; audio: the sample rate.
        ''' </summary>
        Public WidthSampleRate As Integer
        Public Height As Integer

        Public Function GetResolution() As String
            Return WidthSampleRate & "x" & Height
        End Function

        Friend Sub Count(ByVal length As Integer, ByVal key As Boolean, ByVal width As Integer, ByVal height As Integer, ByVal latency As Long)
            Bytes += length
            FramesSamples += 1
            Packets += 1
            If key Then KeyFrames += 1
            WidthSampleRate = width
            Me.Height = height
            Me.Latency = latency
        End Sub
    End Structure

    ''' <summary>
    ''' An encoded video frame as it travels.
    ''' </summary>
    Public Class WebRTCFrame
        Public Timestamp As Long
        Public Width As Integer
        Public Height As Integer
        Public Data As Byte()
    End Class

    Public Class WebRTCFrameArrivedEventArgs
        Inherits EventArgs
        Public ReadOnly Data As WebRTCFrame
        Public KeyFrameNeeded As Boolean
        Public Width As Integer
        Public Height As Integer
        Public Sub New(ByVal data As WebRTCFrame)
            Me.Data = data
        End Sub
    End Class

    Public Class WebRTCSamplesArrivedEventArgs
        Inherits EventArgs
        Public ReadOnly Samples As Byte()
        Public ReadOnly SamplesLength As Integer
        Public ReadOnly Timestamp As Long
        Public Sub New(ByVal samples As Byte(), ByVal length As Integer, ByVal timestamp As Long)
            Me.Samples = samples
            Me.SamplesLength = length
            Me.Timestamp = timestamp
        End Sub
    End Class

    Public Class WebRTCTextArrivedEventArgs
        Inherits EventArgs
        Public ReadOnly Type As String
        Public ReadOnly Text As String
        Public Sub New(ByVal type As String, ByVal text As String)
            Me.Type = type
            Me.Text = text
        End Sub
    End Class

    ''' <summary>
    ''' The connection of a session: connect and disconnect, the codec, the bandwidth the far end
    ''' is asked to send at, and the statistics.
    ''' </summary>
    Public Class WebRTCInstance
        Private ReadOnly m_Session As WebRTCSession
        Friend VideoReceive, AudioReceive, VideoSend, AudioSend As WebRTCStatistics

        Public Property CodecName As String = "VP8"
        Public Property RemoteBandwidth As Integer

        Friend Sub New(ByVal session As WebRTCSession)
            m_Session = session
        End Sub

        Public Sub Connect()
            m_Session.Connect()
        End Sub

        Public Sub Disconnect()
            m_Session.Disconnect()
        End Sub

        Public ReadOnly Property VideoReceiveStatistics As WebRTCStatistics
            Get
                Return VideoReceive
            End Get
        End Property
        Public ReadOnly Property AudioReceiveStatistics As WebRTCStatistics
            Get
                Return AudioReceive
            End Get
        End Property
        Public ReadOnly Property VideoSendStatistics As WebRTCStatistics
            Get
                Return VideoSend
            End Get
        End Property
        Public ReadOnly Property AudioSendStatistics As WebRTCStatistics
            Get
                Return AudioSend
            End Get
        End Property
    End Class

    ''' <summary>
    ''' One end of a call. Two sessions of one password (a host and a guest) connect to each other;
    ''' what one sends, the other raises as arrived.
    ''' </summary>
    Public Class WebRTCSession
        Implements IDisposable

        Private Shared ReadOnly Sessions As New List(Of WebRTCSession)
        Private Shared ReadOnly Stun As New Dictionary(Of String, Boolean)

        Private ReadOnly m_Password As String
        Private ReadOnly m_IsHost As Boolean
        Private ReadOnly m_Key As String
        Private ReadOnly m_Instance As WebRTCInstance
        Private ReadOnly m_Servers As IWebRTCServerProvider
        Private m_Peer As WebRTCSession
        Private m_Waiting As Boolean

        Public Event CodecChanged As EventHandler
        Public Event FrameArrived As EventHandler(Of WebRTCFrameArrivedEventArgs)
        Public Event SamplesArrived As EventHandler(Of WebRTCSamplesArrivedEventArgs)
        Public Event Connected As EventHandler
        Public Event Disconnected As EventHandler
        Public Event LogArrived As EventHandler(Of WebRTCTextArrivedEventArgs)
        Public Event TextArrived As EventHandler(Of WebRTCTextArrivedEventArgs)

        ''' <summary>
        ''' key names this end (the caller's name, or Host); servers gives the STUN and TURN list.
        ''' </summary>
        Public Sub New(ByVal password As String, ByVal isHost As Boolean, ByVal key As String, ByVal servers As IWebRTCServerProvider)
            m_Password = password
            m_IsHost = isHost
            m_Key = key
            m_Servers = servers
            m_Instance = New WebRTCInstance(Me)
            SyncLock Sessions
                Sessions.Add(Me)
            End SyncLock
        End Sub

        Public ReadOnly Property Key As String
            Get
                Return m_Key
            End Get
        End Property

        Public ReadOnly Property Instance As WebRTCInstance
            Get
                Return m_Instance
            End Get
        End Property

        Public ReadOnly Property IsConnected As Boolean
            Get
                Return m_Peer IsNot Nothing
            End Get
        End Property

        Private Sub Log(ByVal type As String, ByVal text As String)
            RaiseEvent LogArrived(Me, New WebRTCTextArrivedEventArgs(type, text))
            Dim provider As IWebRTCLogProvider = PhoenixInstance3.IceLink3Instance.LogProvider
            If provider IsNot Nothing Then provider.WriteLog(m_Key & " " & type & " " & text, Nothing)
        End Sub

        ''' <summary>
        ''' Connects to the waiting session of the same password and the other role, if there is
        ''' one; otherwise this end waits for that one to connect.
        ''' </summary>
        Public Sub Connect()
            If m_Peer IsNot Nothing Then Return
            If m_Servers IsNot Nothing Then m_Servers.GetServers()
            Dim peer As WebRTCSession
            SyncLock Sessions
                peer = Sessions.FirstOrDefault(Function(s) s IsNot Me AndAlso s.m_Waiting AndAlso s.m_Password = m_Password AndAlso s.m_IsHost <> m_IsHost AndAlso s.m_Peer Is Nothing)
                m_Waiting = peer Is Nothing
                If peer IsNot Nothing Then
                    peer.m_Waiting = False
                    m_Peer = peer
                    peer.m_Peer = Me
                End If
            End SyncLock
            If peer Is Nothing Then Return
            Me.Log("OfferAnswerCreated", Nothing)
            peer.Log("OfferAnswerReceived", Nothing)
            peer.m_Instance.CodecName = m_Instance.CodecName
            RaiseEvent Connected(Me, EventArgs.Empty)
            peer.RaiseConnected()
        End Sub

        Private Sub RaiseConnected()
            RaiseEvent Connected(Me, EventArgs.Empty)
        End Sub

        Private Sub RaiseDisconnected()
            RaiseEvent Disconnected(Me, EventArgs.Empty)
        End Sub

        Public Sub Disconnect()
            Dim peer As WebRTCSession
            SyncLock Sessions
                m_Waiting = False
                peer = m_Peer
                m_Peer = Nothing
                If peer IsNot Nothing Then peer.m_Peer = Nothing
            End SyncLock
            If peer Is Nothing Then Return
            RaiseEvent Disconnected(Me, EventArgs.Empty)
            peer.RaiseDisconnected()
        End Sub

        ''' <summary>
        ''' Sends a typed text (chat, caller) to the other end.
        ''' </summary>
        Public Sub WriteText(ByVal type As String, ByVal text As String)
            Dim peer As WebRTCSession = m_Peer
            If peer IsNot Nothing Then peer.RaiseText(type, text)
        End Sub

        Private Sub RaiseText(ByVal type As String, ByVal text As String)
            RaiseEvent TextArrived(Me, New WebRTCTextArrivedEventArgs(type, text))
        End Sub

        ''' <summary>
        ''' Sends a BGRA picture to the other end; the first frame and every one the far end asks
        ''' for count as key frames.
        ''' </summary>
        Public Sub SendVideo(ByVal data As Byte(), ByVal width As Integer, ByVal height As Integer, ByVal timestamp As Long)
            Dim peer As WebRTCSession = m_Peer
            If peer Is Nothing Then Return
            Dim frame As New WebRTCFrame With {.Data = CType(data.Clone(), Byte()), .Width = width, .Height = height, .Timestamp = timestamp}
            Dim key As Boolean = m_Instance.VideoSend.FramesSamples = 0 OrElse m_KeyFrameWanted
            m_Instance.VideoSend.Codec = m_Instance.CodecName
            m_Instance.VideoSend.Count(data.Length, key, width, height, 0)
            Dim args As New WebRTCFrameArrivedEventArgs(frame)
            peer.m_Instance.VideoReceive.Codec = m_Instance.CodecName
            peer.m_Instance.VideoReceive.Count(data.Length, key, width, height, 0)
            peer.RaiseFrame(args)
            m_KeyFrameWanted = args.KeyFrameNeeded
        End Sub

        Private m_KeyFrameWanted As Boolean

        Private Sub RaiseFrame(ByVal args As WebRTCFrameArrivedEventArgs)
            RaiseEvent FrameArrived(Me, args)
        End Sub

        ''' <summary>
        ''' Sends a block of audio samples (sample rate given for the statistics).
        ''' </summary>
        Public Sub SendAudio(ByVal samples As Byte(), ByVal length As Integer, ByVal sampleRate As Integer, ByVal timestamp As Long)
            Dim peer As WebRTCSession = m_Peer
            If peer Is Nothing Then Return
            Dim copy(length - 1) As Byte
            Buffer.BlockCopy(samples, 0, copy, 0, length)
            m_Instance.AudioSend.Codec = "opus"
            m_Instance.AudioSend.Count(length, False, sampleRate, 0, 0)
            peer.m_Instance.AudioReceive.Codec = "opus"
            peer.m_Instance.AudioReceive.Count(length, False, sampleRate, 0, 0)
            peer.RaiseSamples(New WebRTCSamplesArrivedEventArgs(copy, length, timestamp))
        End Sub

        Private Sub RaiseSamples(ByVal args As WebRTCSamplesArrivedEventArgs)
            RaiseEvent SamplesArrived(Me, args)
        End Sub

        ''' <summary>
        ''' Changes the codec at both ends.
        ''' </summary>
        Public Sub SetCodec(ByVal codec As String)
            m_Instance.CodecName = codec
            RaiseEvent CodecChanged(Me, EventArgs.Empty)
            Dim peer As WebRTCSession = m_Peer
            If peer IsNot Nothing Then
                peer.m_Instance.CodecName = codec
                peer.RaiseCodecChanged()
            End If
        End Sub

        Private Sub RaiseCodecChanged()
            RaiseEvent CodecChanged(Me, EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' The key a licence's guest key is known by on the server: 16 hex digits of its SHA-256.
        ''' </summary>
        Public Shared Function CreateServerKey(ByVal guestKey As String) As String
            Using sha As SHA256 = SHA256.Create()
                Dim hash As Byte() = sha.ComputeHash(Text.Encoding.UTF8.GetBytes(If(guestKey, "")))
                Return BitConverter.ToString(hash, 0, 8).Replace("-", "")
            End Using
        End Function

        ''' <summary>
        ''' Records for the call whether only direct connections may be used; fails without a key or
        ''' password.
        ''' </summary>
        Public Shared Function SetSTUN(ByVal key As String, ByVal password As String, ByVal direct As Boolean) As Boolean
            If String.IsNullOrEmpty(key) OrElse String.IsNullOrEmpty(password) Then Return False
            SyncLock Stun
                Stun(password) = direct
            End SyncLock
            Return True
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Me.Disconnect()
            SyncLock Sessions
                Sessions.Remove(Me)
            End SyncLock
        End Sub
    End Class

    ''' <summary>
    ''' Formats the decoder gives surfaces in (Direct3D FOURCC values).
    ''' </summary>
    Public Enum NativeFormats
        ARGB = 21
        NV12 = &H3231564E
    End Enum

    Public Class WebRTCVideoPlane
        Public Data As IntPtr
        Public Stride As Integer
    End Class

    Public Class WebRTCVideoFrame
        Public Planes As WebRTCVideoPlane()
    End Class

    ''' <summary>
    ''' A decoded picture, released to the decoder's pool when done with.
    ''' </summary>
    Public MustInherit Class WebRTCVideoSurface
        Public MustOverride ReadOnly Property Size As Size
        Public Overridable ReadOnly Property DisplaySize As Size
            Get
                Return Size
            End Get
        End Property
        Public ReadOnly Property DisplayWidth As Integer
            Get
                Return DisplaySize.Width
            End Get
        End Property
        Public ReadOnly Property DisplayHeight As Integer
            Get
                Return DisplaySize.Height
            End Get
        End Property
        Public MustOverride Function Lock() As WebRTCVideoFrame
        Public MustOverride Sub Unlock()
        Public MustOverride Sub Release()
    End Class

    ''' <summary>
    ''' A surface in a Direct3D device's memory; not made over memory buffers.
    ''' </summary>
    Public MustInherit Class DXVA2VideoSurface
        Inherits WebRTCVideoSurface
        Public MustOverride Function GetComPtr() As IntPtr
    End Class

    Public Class SoftwareVideoBuffer
        Public Surface As SlimDX.Direct3D9.Surface
    End Class

    ''' <summary>
    ''' A decoded picture in an off-screen surface of 32-bit BGRA.
    ''' </summary>
    Public Class SoftwareVideoSurface
        Inherits WebRTCVideoSurface

        Public ReadOnly Buffer As New SoftwareVideoBuffer
        Private ReadOnly m_Size As Size
        Private m_Locked As Runtime.InteropServices.GCHandle
        Private m_Pixels As Byte()

        Public Sub New(ByVal device As SlimDX.Direct3D9.Device, ByVal frame As WebRTCFrame)
            m_Size = New Size(frame.Width, frame.Height)
            Buffer.Surface = SlimDX.Direct3D9.Surface.CreateOffscreenPlain(device, frame.Width, frame.Height, SlimDX.Direct3D9.Format.A8R8G8B8, SlimDX.Direct3D9.Pool.SystemMemory)
            Dim locked As SlimDX.DataRectangle = Buffer.Surface.LockRectangle(SlimDX.Direct3D9.LockFlags.None)
            For y As Integer = 0 To frame.Height - 1
                locked.Data.Position = y * locked.Pitch
                locked.Data.Write(frame.Data, y * frame.Width * 4, frame.Width * 4)
            Next
            Buffer.Surface.UnlockRectangle()
            m_Pixels = frame.Data
        End Sub

        Public Overrides ReadOnly Property Size As Size
            Get
                Return m_Size
            End Get
        End Property

        ''' <summary>
        ''' The picture as one plane of BGRA (the chroma planes point at it too).
        ''' </summary>
        Public Overrides Function Lock() As WebRTCVideoFrame
            m_Locked = Runtime.InteropServices.GCHandle.Alloc(m_Pixels, Runtime.InteropServices.GCHandleType.Pinned)
            Dim plane As New WebRTCVideoPlane With {.Data = m_Locked.AddrOfPinnedObject(), .Stride = m_Size.Width * 4}
            Return New WebRTCVideoFrame With {.Planes = {plane, plane, plane}}
        End Function

        Public Overrides Sub Unlock()
            If m_Locked.IsAllocated Then m_Locked.Free()
        End Sub

        Public Overrides Sub Release()
            If Buffer.Surface IsNot Nothing Then Buffer.Surface.Dispose()
            Buffer.Surface = Nothing
        End Sub
    End Class

    ''' <summary>
    ''' Turns arrived frames into surfaces; asks for a key frame until the first one is decoded.
    ''' </summary>
    Public Class WebRTCVideoRenderer
        Implements IDisposable

        Private ReadOnly m_Codec As String
        Private m_Decoded As Boolean

        Public Sub New(ByVal codec As String)
            m_Codec = codec
        End Sub

        Public ReadOnly Property KeyFrameNeeded As Boolean
            Get
                Return Not m_Decoded
            End Get
        End Property

        Public Overridable Function GetNativeFormat() As NativeFormats
            Return NativeFormats.ARGB
        End Function

        ''' <summary>
        ''' The device surfaces are made on; set by the program before frames arrive.
        ''' </summary>
        Public Shared Device As SlimDX.Direct3D9.Device

        Public Function Decode(ByVal frame As WebRTCFrame) As WebRTCVideoSurface
            If frame Is Nothing OrElse frame.Data Is Nothing OrElse Device Is Nothing Then Return Nothing
            If frame.Data.Length < frame.Width * frame.Height * 4 Then Return Nothing
            m_Decoded = True
            Return New SoftwareVideoSurface(Device, frame)
        End Function

        Public Overridable Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>
    ''' Matches arriving frames to the output frame rate: 0 passes a frame, a negative result drops
    ''' one that comes too early, a positive one gives how many output frames were skipped.
    ''' </summary>
    Public Class WebRTCDecimator
        Private ReadOnly m_FrameDuration As Long
        Private m_Next As Long = -1

        Public Sub New(ByVal frameDuration As Long)
            m_FrameDuration = frameDuration
        End Sub

        Public Function Decimate(ByVal timestamp As Long) As Integer
            If m_Next < 0 Then
                m_Next = timestamp + m_FrameDuration
                Return 0
            End If
            If timestamp < m_Next - m_FrameDuration \ 2 Then Return -1
            Dim skipped As Integer = CInt(Math.Max(0, (timestamp - m_Next) \ m_FrameDuration))
            m_Next += (skipped + 1) * m_FrameDuration
            Return skipped
        End Function
    End Class

End Namespace

Namespace PhoenixLibrary.PhoenixInstance3
    ''' <summary>
    ''' The library's log: every session writes its events to the provider set here.
    ''' </summary>
    Public NotInheritable Class IceLink3Instance
        Friend Shared LogProvider As IWebRTCLogProvider

        Public Shared Sub SetLogProvider(ByVal provider As IWebRTCLogProvider)
            LogProvider = provider
        End Sub
    End Class
End Namespace
