Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports PhoenixLibrary

' What the video call input works with: its outgoing video and audio, the call profiles, the call
' manager window and its status, the incoming picture and sound, and the outputs the calls feed.

''' <summary>
''' Something the program's outputs can be fed from, by name and kind.
''' </summary>
Friend Interface IOutputProvider
    ReadOnly Property Name As String
    ReadOnly Property UniqueID As String
    ReadOnly Property Type As calneRel.OutputType
End Interface

''' <summary>
''' A bandwidth profile for a call's video: the picture size and frame rate sent and the bitrate.
''' </summary>
Friend Class CallProfile
    Public ReadOnly Key As String
    Public ReadOnly DisplayName As String
    Public ReadOnly Bitrate As Integer
    Public ReadOnly Size As Size
    Public ReadOnly FrameRate As Integer

    Public Sub New(ByVal key As String, ByVal displayName As String, ByVal bitrate As Integer, ByVal size As Size, ByVal frameRate As Integer)
        Me.Key = key
        Me.DisplayName = displayName
        Me.Bitrate = bitrate
        Me.Size = size
        Me.FrameRate = frameRate
    End Sub

    ''' <summary>
    ''' The profiles the call menus offer, lowest first.
    ''' </summary>
    Public Shared ReadOnly Menu As CallProfile() = {
        New CallProfile("low", "Low (320x180 500 Kbps)", 500, New Size(320, 180), 15),
        New CallProfile("medium", "Medium (640x360 1000 Kbps)", 1000, New Size(640, 360), 30),
        New CallProfile("high", "High (1280x720 2000 Kbps)", 2000, New Size(1280, 720), 30)}
End Class

''' <summary>
''' The video a call sends: the named source (Output, Preview or an input's title) at the profile's
''' size and frame rate, one sender per session.
''' </summary>
Friend Class VideoCallVideo
    Implements IDisposable

    Private Shared ReadOnly Streams As New Dictionary(Of WebRTCSession, VideoCallVideo)

    Private ReadOnly m_Session As WebRTCSession
    Private ReadOnly m_Source As String
    Private ReadOnly m_Profile As CallProfile
    Private ReadOnly m_Timer As Threading.Timer
    Private ReadOnly m_Clock As Stopwatch = Stopwatch.StartNew()
    Private ReadOnly m_Lock As New Object
    Private m_Stopped As Boolean

    Private Sub New(ByVal session As WebRTCSession, ByVal source As String, ByVal profile As CallProfile)
        m_Session = session
        m_Source = source
        m_Profile = profile
        m_Timer = New Threading.Timer(AddressOf Me.SendFrame, Nothing, 0, 1000 \ Math.Max(1, profile.FrameRate))
    End Sub

    Public Shared Function Create(ByVal session As WebRTCSession, ByVal source As String, ByVal profile As CallProfile, ByVal codec As String) As VideoCallVideo
        Return CreateForProfile(session, profile, source, codec)
    End Function

    ''' <summary>
    ''' Replaces the session's sender by one for the profile; a source of "None" sends nothing.
    ''' </summary>
    Public Shared Function CreateForProfile(ByVal session As WebRTCSession, ByVal profile As CallProfile, ByVal source As String, ByVal codec As String) As VideoCallVideo
        DisconnectOutput(session)
        If session Is Nothing OrElse source = "None" Then Return Nothing
        Dim stream As New VideoCallVideo(session, source, If(profile, CallProfile.Menu(0)))
        SyncLock Streams
            Streams(session) = stream
        End SyncLock
        Return stream
    End Function

    Public Shared Sub DisconnectOutput(ByVal session As WebRTCSession)
        If session Is Nothing Then Return
        Dim stream As VideoCallVideo = Nothing
        SyncLock Streams
            If Streams.TryGetValue(session, stream) Then Streams.Remove(session)
        End SyncLock
        If stream IsNot Nothing Then stream.Dispose()
    End Sub

    ''' <summary>
    ''' Output, Preview, None and the inputs' titles.
    ''' </summary>
    Public Shared Function GetSourceNames() As String()
        Dim names As New List(Of String) From {"Output", "Preview", "None"}
        If AppState.Channels IsNot Nothing Then names.AddRange(AppState.Channels.Inputs.Where(Function(i) Not TypeOf i Is VideoCall).Select(Function(i) i.DisplayTitle))
        Return names.ToArray()
    End Function

    Private Function FindSource() As CallPanelBase
        Dim channels As InputSwitcher = AppState.Channels
        If channels Is Nothing Then Return Nothing
        If m_Source = "Output" Then Return channels.Active
        If m_Source = "Preview" Then Return channels.Preview
        Return channels.Inputs.FirstOrDefault(Function(i) i.DisplayTitle = m_Source)
    End Function

    ''' <summary>
    ''' Sends a frame at once (a call just connected).
    ''' </summary>
    Public Sub Trigger()
        Me.SendFrame(Nothing)
    End Sub

    ''' <summary>
    ''' One frame at a time; none once disposed.
    ''' </summary>
    Private Sub SendFrame(ByVal state As Object)
        SyncLock m_Lock
            If Not m_Stopped Then Me.SendSourceFrame()
        End SyncLock
    End Sub

    Private Sub SendSourceFrame()
        Try
            If Not m_Session.IsConnected Then Return
            Dim source As CallPanelBase = Me.FindSource()
            Dim size As Size = m_Profile.Size
            Dim data(size.Width * size.Height * 4 - 1) As Byte
            Using picture As Bitmap = If(source Is Nothing, Nothing, source.GetPicture()), frame As New Bitmap(size.Width, size.Height, PixelFormat.Format32bppArgb)
                If picture Is Nothing Then Return
                Using g As Graphics = Graphics.FromImage(frame)
                    g.DrawImage(picture, New Rectangle(Point.Empty, size))
                End Using
                Dim bits As BitmapData = frame.LockBits(New Rectangle(Point.Empty, size), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
                Marshal.Copy(bits.Scan0, data, 0, data.Length)
                frame.UnlockBits(bits)
            End Using
            m_Session.SendVideo(data, size.Width, size.Height, m_Clock.Elapsed.Ticks)
        Catch ex As Exception
            Trace.WriteLine("VideoCallVideo: " & ex.Message)
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        SyncLock m_Lock
            m_Stopped = True
        End SyncLock
        m_Timer.Dispose()
    End Sub
End Class

''' <summary>
''' The decoder of a call's video; uyvy asks for the compatibility format some adapters need.
''' </summary>
Friend Class VideoCallRenderer
    Inherits WebRTCVideoRenderer

    Public Sub New(ByVal codec As String, ByVal hardware As Boolean, ByVal uyvy As Boolean)
        MyBase.New(codec)
        If WebRTCVideoRenderer.Device Is Nothing AndAlso AppState.Host IsNot Nothing Then WebRTCVideoRenderer.Device = AppState.Host.Device
    End Sub
End Class

''' <summary>
''' The audio a call sends: the selected bus (0 master, 1 headphones, 2 to 8 buses A to G) of the
''' input's audio stream. The master's sound comes as one of the master sinks; the other buses
''' carry none.
''' </summary>
Friend Class AudioSourceSelector
    Implements IDisposable, IDeviceResource

    Private m_Session As WebRTCSession
    Private ReadOnly m_Stream As AudioStream
    Private ReadOnly m_Index As Integer
    Private m_Sinks As SinkRegistry

    Public Sub New(ByVal session As WebRTCSession, ByVal stream As AudioStream, ByVal index As Integer)
        m_Session = session
        m_Stream = stream
        m_Index = index
        If index = 0 Then
            m_Sinks = AppState.ProgramSound.Audio.Mixer.GetSinks(calneRel.AudioChannelType.Master)
            m_Sinks.AddSink(Me)
        End If
    End Sub

    Public Shared Function GetSourceNames() As String()
        Return {"Master", "Headphones", "Bus A", "Bus B", "Bus C", "Bus D", "Bus E", "Bus F", "Bus G"}
    End Function

    ''' <summary>
    ''' Sends a block of the bus's samples to the call.
    ''' </summary>
    Public Sub Write(ByVal samples As Byte(), ByVal length As Integer, ByVal sampleRate As Integer, ByVal timestamp As Long)
        Dim session As WebRTCSession = m_Session
        If session IsNot Nothing Then session.SendAudio(samples, length, sampleRate, timestamp)
    End Sub

    ''' <summary>
    ''' A block of the master's sound, in the stream's format.
    ''' </summary>
    Public Sub UploadData(ByVal data As Byte(), ByVal length As Integer, ByVal timestamp As Long) Implements IDeviceResource.UploadData
        Me.Write(data, length, m_Stream.Format.SampleRate, timestamp)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Session = Nothing
        If m_Sinks IsNot Nothing Then m_Sinks.RemoveSink(Me)
        m_Sinks = Nothing
    End Sub

    Public Sub Begin() Implements IDeviceResource.Begin
    End Sub

    Public Sub Map(ByVal buffer As IntPtr, ByVal offset As Long, ByVal length As Long) Implements IDeviceResource.Map
    End Sub

    Public Sub SetSurface(ByVal surface As SlimDX.Direct3D9.Surface) Implements IDeviceResource.SetSurface
    End Sub

    Public Function IsReady() As Boolean Implements IDeviceResource.IsReady
        Return m_Session IsNot Nothing
    End Function

    Public Function IsLost() As Boolean Implements IDeviceResource.IsLost
        Return False
    End Function

    Public Function IsDisposed() As Boolean Implements IDeviceResource.IsDisposed
        Return m_Session Is Nothing
    End Function

    Public Sub SetParameter(ByVal sender As Object, ByVal e As SampleEventArgs) Implements IDeviceResource.SetParameter
    End Sub

    Public Sub ReadData(ByVal buffer As IntPtr, ByVal length As Integer, ByVal timestamp As Long) Implements IDeviceResource.ReadData
    End Sub
End Class

''' <summary>
''' The picture format of a call's incoming video.
''' </summary>
Friend Class VideoFormat
    Public OutputAspectRatio As calneRel.OutputAspectRatioType
    Public FieldOrder As calneRel.FieldOrder
    Public FieldBased As Boolean
    Public FrameDuration As Long
    Public Size As Size
    Public DisplayWidth As Integer
    Public SampleAspectRatio As Single
    Public Interlaced As Boolean
End Class

''' <summary>
''' Turns decoded planes into a texture the outputs take: BGRA pictures are copied row by row.
''' </summary>
Friend Class FrameEncoder
    Implements IDisposable

    Private ReadOnly m_Size As Size
    Private ReadOnly m_NV12 As Boolean
    Private m_Texture As calneRel.calneRelTexture

    Public Sub New(ByVal size As Size, ByVal displayWidth As Integer, ByVal nv12 As Boolean)
        m_Size = size
        m_NV12 = nv12
        m_Texture = New calneRel.calneRelTexture(AppState.Host.Device, size.Width, size.Height, 1, SlimDX.Direct3D9.Usage.RenderTarget, SlimDX.Direct3D9.Format.A8R8G8B8, SlimDX.Direct3D9.Pool.Default)
    End Sub

    Public ReadOnly Property Texture As calneRel.calneRelTexture
        Get
            Return m_Texture
        End Get
    End Property

    Public Sub CopyToTexture(ByVal data As IntPtr(), ByVal strides As Integer())
        If m_NV12 Then Throw New NotSupportedException("NV12 surfaces are not made over memory buffers.")
        Dim row(m_Size.Width * 4 - 1) As Byte
        Dim locked As SlimDX.DataRectangle = m_Texture.PrimarySurface.LockRectangle(SlimDX.Direct3D9.LockFlags.None)
        For y As Integer = 0 To m_Size.Height - 1
            Marshal.Copy(IntPtr.Add(data(0), y * strides(0)), row, 0, row.Length)
            locked.Data.Position = y * locked.Pitch
            locked.Data.Write(row, 0, row.Length)
        Next
        m_Texture.PrimarySurface.UnlockRectangle()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If m_Texture IsNot Nothing Then AppHost.ReleaseAfterFrame(m_Texture)
        m_Texture = Nothing
    End Sub
End Class

''' <summary>
''' Where an input's sound is played into the mix: Output holds the samples not yet taken.
''' </summary>
Friend Class DirectSoundSource
    Public ReadOnly Output As New DirectSoundOutput
End Class

''' <summary>
''' The blocks of samples waiting to be mixed, with the capture time of the last one.
''' </summary>
Friend Class DirectSoundOutput
    Private ReadOnly m_Blocks As New Queue(Of Byte())
    Private m_Playing As Boolean

    Public CaptureTime As Long

    ''' <summary>
    ''' Blocks waiting.
    ''' </summary>
    Public ReadOnly Property CachedSamples As Integer
        Get
            SyncLock m_Blocks
                Return m_Blocks.Count
            End SyncLock
        End Get
    End Property

    Public ReadOnly Property Playing As Boolean
        Get
            Return m_Playing
        End Get
    End Property

    Public Sub Write(ByVal samples As Byte(), ByVal length As Integer, ByVal format As AudioFormat, ByVal channels As Integer)
        Dim block(length - 1) As Byte
        System.Buffer.BlockCopy(samples, 0, block, 0, length)
        SyncLock m_Blocks
            m_Blocks.Enqueue(block)
        End SyncLock
    End Sub

    Public Function Read() As Byte()
        SyncLock m_Blocks
            If m_Blocks.Count = 0 Then Return Nothing
            Return m_Blocks.Dequeue()
        End SyncLock
    End Function

    Public Sub Play()
        m_Playing = True
    End Sub

    Public Sub SetCaptureTime(ByVal samples As Byte(), ByVal length As Integer, ByVal timestamp As Long)
        CaptureTime = timestamp
    End Sub
End Class

''' <summary>
''' An input's triggers: Check raises Triggered for what happened (call connected, …).
''' </summary>
Friend Class InputTrigger
    Public Event Triggered(ByVal type As calneRel.InputTriggerType)

    Public Sub Check(ByVal type As calneRel.InputTriggerType)
        RaiseEvent Triggered(type)
    End Sub
End Class

''' <summary>
''' A web client that gives up after the given milliseconds.
''' </summary>
Friend Class WebClientTimeout
    Inherits Net.WebClient

    Private ReadOnly m_Timeout As Integer

    Public Sub New(ByVal timeout As Integer)
        m_Timeout = timeout
    End Sub

    Protected Overrides Function GetWebRequest(ByVal address As Uri) As Net.WebRequest
        Dim request As Net.WebRequest = MyBase.GetWebRequest(address)
        request.Timeout = m_Timeout
        Return request
    End Function
End Class

''' <summary>
''' Work done off the calling thread, in order.
''' </summary>
Friend NotInheritable Class BackgroundWorkQueue
    Private Shared ReadOnly Queue As New AsyncLogWriter(Of Threading.WaitCallback)
    Private Shared m_Started As Boolean

    Public Shared Sub Enqueue(ByVal work As Threading.WaitCallback)
        SyncLock Queue
            If Not m_Started Then
                AddHandler Queue.ItemCompleted, Sub(sender As Object, e As LogWriteArgs(Of Threading.WaitCallback))
                                                    If e.Item IsNot Nothing Then e.Item(Nothing)
                                                End Sub
                Queue.Start()
                m_Started = True
            End If
        End SyncLock
        Queue.QueueItem(work)
    End Sub
End Class

''' <summary>
''' The program's own windows, made when first asked for.
''' </summary>
Friend NotInheritable Class UIHost
    Friend NotInheritable Class Forms
        Private Shared s_CallManager As Form

        ''' <summary>
        ''' The call manager window, holding the calls' shared status and chat panel.
        ''' </summary>
        Public Shared ReadOnly Property CallManager As Form
            Get
                If s_CallManager Is Nothing OrElse s_CallManager.IsDisposed Then s_CallManager = New Form With {.Text = "Call Manager", .Size = New Size(480, 600), .ShowInTaskbar = False}
                Return s_CallManager
            End Get
        End Property
    End Class
End Class

''' <summary>
''' The calls' shared status and chat panel: a line per event, and a chat box that sends what is
''' typed (ChatSendText) when Enter is pressed.
''' </summary>
Friend Class CallUI
    Inherits UserControl

    Public Event ChatSendText(ByVal sender As Object, ByVal e As WebRTCTextArrivedEventArgs)

    Friend ReadOnly Status As New RichTextBox With {.Dock = DockStyle.Fill, .ReadOnly = True}
    Friend ReadOnly Chat As New TextBox With {.Dock = DockStyle.Bottom}

    Public Sub New()
        Me.Controls.Add(Status)
        Me.Controls.Add(Chat)
        AddHandler Chat.KeyDown, AddressOf Me.Chat_KeyDown
    End Sub

    ''' <summary>
    ''' Adds "title: message" in the colour, in bold when asked; safe from any thread.
    ''' </summary>
    Public Sub StatusAdd(ByVal title As String, ByVal message As String, ByVal colour As Color, ByVal bold As Boolean)
        If Me.IsDisposed Then Return
        If Me.InvokeRequired Then
            Me.BeginInvoke(New MethodInvoker(Sub() Me.StatusAdd(title, message, colour, bold)))
            Return
        End If
        Status.SelectionStart = Status.TextLength
        Status.SelectionColor = colour
        Status.SelectionFont = New Font(Status.Font, If(bold, FontStyle.Bold, FontStyle.Regular))
        Status.AppendText(title & ": " & message & Environment.NewLine)
    End Sub

    Private Sub Chat_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        If e.KeyCode <> Keys.Enter Then Return
        Me.SendChat()
        e.SuppressKeyPress = True
    End Sub

    ''' <summary>
    ''' Sends what the chat box holds as "Host|text" and empties it.
    ''' </summary>
    Friend Sub SendChat()
        If Chat.Text = "" Then Return
        RaiseEvent ChatSendText(Me, New WebRTCTextArrivedEventArgs("chat", VideoCall.Host & "|" & Chat.Text))
        Chat.Clear()
    End Sub
End Class

Namespace calneRel
    ''' <summary>
    ''' A call's status line in the call manager: its title bar (coloured by the call's health) and
    ''' the sent and received figures.
    ''' </summary>
    Friend Class UIVideoCallStatus
        Inherits UserControl

        Public ReadOnly BackTitle As New Label With {.Dock = DockStyle.Top, .ForeColor = Color.White, .Height = 20}
        Public ReadOnly LoadingDetails As New Label With {.Dock = DockStyle.Top}
        Public ReadOnly LoadingDetails2 As New Label With {.Dock = DockStyle.Top}

        Public Sub New()
            Me.Height = 60
            Me.Controls.Add(LoadingDetails2)
            Me.Controls.Add(LoadingDetails)
            Me.Controls.Add(BackTitle)
        End Sub

        Public Sub UpdateTitle(ByVal title As String, ByVal path As String, ByVal password As String)
            BackTitle.Text = title & " - " & path & " (" & password & ")"
        End Sub
    End Class
End Namespace
