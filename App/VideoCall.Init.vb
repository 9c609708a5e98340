Imports PhoenixLibrary

''' <summary>
''' The other half of the video call input: taking the call's settings and making its session,
''' decoder, sound and streams; the direct feed of its picture to the outputs.
''' </summary>
Partial Friend Class VideoCall

    Private m_CallerName As String

    ''' <summary>
    ''' The call server the short links and the server list come from: DefaultServerKey over https.
    ''' </summary>
    Friend Const DefaultServer As String = "https://" & DefaultServerKey

    ''' <summary>
    ''' Takes the settings, makes the session (named by the caller: Host for a host) and connects it;
    ''' the server list comes from the call server setting.
    ''' </summary>
    Private Sub Call_Init(ByVal password As String, ByVal videoSource As String, ByVal audioSource As Integer, ByVal hostMode As Boolean, ByVal profile As CallProfile, ByVal callerName As String, ByVal directConnection As Boolean, ByVal blankOnDisconnect As Boolean, ByVal bandwidth As Integer, ByVal chatReturn As Boolean)
        Me.m_IsHost = hostMode
        Me.m_CallPassword = password
        Me.m_CallerName = callerName
        Me.m_VideoInputName = videoSource
        Me.m_SelectedAudioSource = audioSource
        Me.m_CurrentSelectedVideoFormat = If(profile, CallProfile.Menu(0))
        Me.m_IsLocalDirectConnection = directConnection
        Me.m_DisconnectedBlankFrame = blankOnDisconnect
        Me.m_GuestBandwidthSelected = bandwidth
        Me.m_ReturnChat = chatReturn
        Me._Title = TitlePrefix & password

        WebRTCServer.BaseAddress = AppConfig.Default.CallServerHost
        Me.m_SessionBandwidthKey = GetServerKey()
        SetupLogger()

        Dim host As RenderHost = AppState.Host
        Me.m_ClientSize = New Size(host.PresentParameters.BackBufferWidth, host.PresentParameters.BackBufferHeight)
        Me._TextureHasChanged(host.CreateColorTexture(Color.Black), SlimDX.Direct3D9.Format.A8R8G8B8)
        Me.m_VideoDecimate = New WebRTCDecimator(host.FrameRate.Duration)
        Me.m_AudioRender = New DirectSoundSource
        Me.Audio = New vMixAudioEngineInputSource(AppState.ProgramSound.ChannelType, "Call", Me.OutputFormat.SampleRate)
        Me.Audio.SetFormat(Me.OutputFormat)

        Me.m_Session = New WebRTCSession(password, hostMode, callerName, Me)
        Me.m_CallKey = Me.m_Session.Key
        Me.m_Session.Instance.RemoteBandwidth = bandwidth

        SetupDefaultUI()
        SetupSTUNServers()
        SetupVideoRenderer()
        RecreateVideoStream()
        Me.m_Session.Instance.Connect()
    End Sub

    ''' <summary>
    ''' The call's sound: the blocks the other end sent, waiting in the audio output, go to the
    ''' input's audio source, which gives them at the output's rate and channels.
    ''' </summary>
    Public Overrides Function ReadSamples(ByVal count As Integer, ByVal sampleRate As Integer, ByVal channels As Integer) As Single()
        Dim block As Byte() = Me.m_AudioRender.Output.Read()
        While block IsNot Nothing
            Me.Audio.WriteSamples(block, block.Length, Me.Audio, Me.Audio.SampleTime)
            block = Me.m_AudioRender.Output.Read()
        End While
        Return MyBase.ReadSamples(count, sampleRate, channels)
    End Function

    ''' <summary>
    ''' Each end tells the other its caller name once connected.
    ''' </summary>
    Private Sub Call_Connected(sender As Object, e As EventArgs) Handles m_Session.Connected
        Me.m_Session.WriteText("caller", Me.m_CallerName)
    End Sub

    ''' <summary>
    ''' Once a second, on the main window's refresh timer: each call fills its status line in the
    ''' call manager, made when first needed; the lines of calls that are gone are removed.
    ''' </summary>
    Friend Shared Sub RefreshStatus()
        If s_UI Is Nothing OrElse s_UI.IsDisposed Then Return
        Dim calls As VideoCall() = GetCalls()
        For Each line As calneRel.UIVideoCallStatus In s_UI.Controls.OfType(Of calneRel.UIVideoCallStatus)().ToArray()
            If Not calls.Contains(TryCast(line.Tag, VideoCall)) Then line.Dispose()
        Next
        For Each c As VideoCall In calls
            Dim line As calneRel.UIVideoCallStatus = s_UI.Controls.OfType(Of calneRel.UIVideoCallStatus)().FirstOrDefault(Function(l) l.Tag Is c)
            If line Is Nothing Then
                line = New calneRel.UIVideoCallStatus With {.Dock = DockStyle.Top, .Tag = c}
                s_UI.Controls.Add(line)
            End If
            c.UpdateUserInterface(line)
        Next
    End Sub

    ''' <summary>
    ''' With connected, the call's picture is fed straight to the outputs as "Call key".
    ''' </summary>
    Private Sub SetDirectConnection(ByVal connected As Boolean)
        If connected Then
            If Me.m_Sink Is Nothing Then Me.m_Sink = New SinkRegistry
            Me.m_VideoOutputName = "Call " & Me.m_CallKey
        Else
            Me.m_Sink = Nothing
            Me.m_VideoOutputName = Nothing
        End If
    End Sub

End Class
