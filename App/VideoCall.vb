' Runs one WebRTC call as a video input. Construction checks the license and the call settings,
' then builds a right-click menu for video and audio sources, bandwidth profiles and host-only
' advanced settings. The session's FrameArrived handler decodes frames into surfaces and queues
' them, adding Nothing placeholders for pacing; Render takes one entry per pass, and both sides
' lock on the queue. On a host call each frame is also copied into an encoder texture and
' presented to the video sink. Codec, profile and source changes all go through SwapOutputs, while
' every instance shares one CallUI, one log provider and one short-link cache.
Imports System.Text
Imports System.Threading
Imports System.Runtime.InteropServices
Imports System.Xml
Imports PhoenixLibrary

Partial Friend Class VideoCall
    Inherits EmptyVideoSource
    Implements PhoenixLibrary.IWebRTCServerProvider, IOutputProvider, IResettable

    Private Const TitlePrefix As String = "Call "

    Private Const MenuTitleOpenCallManager As String = "Open Call Manager"

    Private Const MenuIncomingBandwidth As String = "Return Video Bandwidth (To Guest)"
    Private Const MenuOutgoingBandwidth As String = "Return Video Bandwidth (To Host)"
    Private Const MenuBandwidthSettings As String = "Remote Guest Video Bandwidth"

    Private Const MenuDirectConnection As String = "Allow only direct peer to peer connections"

    Private Const MenuAdvancedSettings As String = "Advanced Settings"
    Private Const MenuShowBlankOnDisconnect As String = "Show Blank Frame on Disconnect"

    Public Const MenuTitleHostReturnName As String = "Return Feed (To Guest)"
    Public Const MenuTitleGuestReturnName As String = "Return Feed (To Host)"

    Public Const MenuTitleVideoSource As String = "Video Source"
    Public Const MenuTitleAudioSource As String = "Audio Source"

    Private Const MenuTitleReconnect As String = "Reconnect"
    Private Const MenuTitleDisconnect As String = "Disconnect"

    Private Const CodecVP8 As String = "VP8"
    Private Const CodecH264 As String = "H264"

    Private Const H264Enabled As Boolean = False

    Private Const DefaultSampleRate As Integer = 48000

    Private Const DefaultServerKey As String = "www.guestlink.example"

    Public Const GuestCallPasswordDescription As String = "Guest can visit www.guestlink.example with this Password or use the link below."

    ''' <summary>
    ''' FrameArrived compares against this with "&gt;", so up to three real surfaces can be queued
    ''' before new arrivals are released and counted as dropped.
    ''' </summary>
    Private Const MaxSurfaces As Integer = 2

    Private Const MinWidth As Integer = 100
    Private Const MinHeight As Integer = 200
    Private Const DefaultFrameDuration As Integer = 333333

    Public Const Host As String = "Host"

    ''' <summary>
    ''' This single STUN entry is all m_TURNServers holds until GetServers replaces it with a
    ''' fetched list.
    ''' </summary>
    Private Const DefaultStunServer As String = "stun:" & DefaultServerKey & ":10349"

    ''' <summary>
    ''' GetServers overwrites this array on each successful lookup; when the lookup throws, the
    ''' previous contents (initially just the default STUN entry) are used instead.
    ''' </summary>
    Private m_TURNServers() As String = {DefaultStunServer}

    ''' <summary>
    ''' Its events are handled further down, and it is set to Nothing on disposal. That is why
    ''' several readers copy it to a local and test that before use.
    ''' </summary>
    Private WithEvents m_Session As WebRTCSession

    Private m_VideoStream As VideoCallVideo
    ''' <summary>
    ''' Producer/consumer queue between FrameArrived and Render, always accessed under SyncLock on
    ''' the queue itself. A Nothing entry is a pacing placeholder that makes Render skip drawing for
    ''' one pass.
    ''' </summary>
    Private m_RenderSurfaces As New Queue(Of WebRTCVideoSurface)
    ''' <summary>
    ''' Counts only real surfaces in m_RenderSurfaces, not placeholders. FrameArrived increments it,
    ''' Render decrements it when it dequeues a non-null surface, and ResetDisplayBuffers zeroes it.
    ''' </summary>
    Private m_NumSurfaces As Integer = 0
    Private m_AudioRender As DirectSoundSource
    Private m_SourceRectFinal As Rectangle
    Private m_TargetRectFinal As Rectangle
    Private m_ClientSize As Size

    Private WithEvents m_PropertiesMenu As ContextMenuStrip
    Private WithEvents m_VideoSourceMenu As ToolStripMenuItem
    Private WithEvents m_AudioSourceMenu As ToolStripMenuItem
    Private WithEvents m_GuestBandwidthMenu As ToolStripMenuItem
    Private WithEvents m_SettingsMenu As ToolStripMenuItem

    Private m_LastMessageType As String = ""
    Private m_AudioStream As AudioSourceSelector
    Private m_CurrentSelectedVideoFormat As CallProfile
    Private m_IsHost As Boolean = False
    Private m_CallPassword As String = ""
    Private m_SessionBandwidthKey As String = ""
    Private m_VideoInputName As String = ""
    Private m_LastFormat As Size
    Private m_SelectedAudioSource As Integer = 0
    Private m_FrameEncoder As FrameEncoder

    ''' <summary>
    ''' Statistics snapshots from the previous UpdateUserInterface call. Bitrate and frame rate are
    ''' shown as differences against these.
    ''' </summary>
    Private m_LastReceiveVideo As WebRTCStatistics
    Private m_LastReceiveAudio As WebRTCStatistics

    Private m_CallerString As String = ""
    Private m_CallKey As String = ""

    ''' <summary>
    ''' One CallUI shared by every call instance. SetupDefaultUI replaces it once it has been
    ''' disposed.
    ''' </summary>
    Private Shared s_UI As CallUI = Nothing
    Private WithEvents m_UI As CallUI

    Private m_VideoDecimate As WebRTCDecimator
    Private m_VideoRenderer As WebRTCVideoRenderer
    Private m_VideoFormat As VideoFormat

    Private m_RenderMissedFrames As Integer = 0
    Private m_RenderDropFrames As Integer = 0
    ''' <summary>
    ''' Ring buffer of the last four frame arrival intervals in microseconds. The upper bound of 3
    ''' gives four slots, which FrameArrivedTimeLogs prints in slot order, not arrival order.
    ''' </summary>
    Private m_ArrivedTicks(3) As Long
    Private m_ArrivedTickIndex As Integer = 0
    Private m_LastArrivedTick As Long = 0

    Private m_CallConnected As Boolean = False
    Private m_VideoCodecName As String = CodecVP8
    Private m_ReturnChat As Boolean = False
    Private m_IsLocalDirectConnection As Boolean = False
    Private m_GuestBandwidthSelected As Integer = 0
    ''' <summary>
    ''' Host menu setting. When set, the Disconnected handler arms m_BlankJustDisconnected so that
    ''' Render paints one black frame.
    ''' </summary>
    Private m_DisconnectedBlankFrame As Boolean = False
    Private m_BlankJustDisconnected As Boolean = False

    ''' <summary>
    ''' Lazily filled cache of audio source names used only by GetVideoCallAudioSource. The methods
    ''' named SelectAudioSource use their own local copy.
    ''' </summary>
    Private m_AudioSources() As String

    ''' <summary>
    ''' Shared by all calls and created once by SetupLogger, so every session logs into the same
    ''' daily file.
    ''' </summary>
    Private Shared m_Log As FileLogProvider

    ''' <summary>
    ''' Maps a call password to its short link. Access goes through SyncLock on the dictionary
    ''' because GenerateLink is shared.
    ''' </summary>
    Private Shared m_Links As New Dictionary(Of String, String)

    Public Sub New(ByVal id As Guid, ByVal password As String, ByVal videoSource As String, ByVal audioSource As Integer, ByVal hostMode As Boolean, ByVal profile As CallProfile, ByVal callerName As String, ByVal directConnection As Boolean, ByVal blankOnDisconnect As Boolean, ByVal bandwidth As Integer, ByVal chatReturn As Boolean)
        ' A license slot is added for this mode when none is counted yet or the product is
        ' unregistered. When registered, the slot is also added if the input at HostCallID is
        ' missing, is not a call, or runs in the other host/guest mode. Example: registered, one
        ' host slot counted, and the HostCallID input is a host call, so a new host call adds
        ' nothing.
        AppHost.CallLicense.Init()
        If AppHost.CallLicense.Count(hostMode) = 0 Or Registration.IsRegistered = False Then
            AppHost.CallLicense.Add(hostMode)
        ElseIf Registration.IsRegistered Then
            Dim cheq = AppState.Channels.FindInput(Registration.HostCallID)
            If cheq IsNot Nothing AndAlso TypeOf cheq Is VideoCall Then
                Dim vcCheq = DirectCast(cheq, VideoCall)
                If vcCheq.IsHost <> hostMode Then
                    AppHost.CallLicense.Add(hostMode)
                End If
            Else
                AppHost.CallLicense.Add(hostMode)
            End If
        End If
        ' The checks below reject 32-bit processes, passwords shorter than 8 characters (for
        ' example "abc1234" with 7 fails), and any audio sample rate other than 48000.
        If PointerMath.Is64Bit() = False Then Throw New calneRel.CALNERELException(calneRel.CALNERELError.FEATURE_64BIT_REQUIRED, "VideoCall_New", Nothing)
        If String.IsNullOrEmpty(password) OrElse password.Length < 8 Then Throw New calneRel.CALNERELException(calneRel.CALNERELError.VIDEOCALL_INVALID_PASSWORD, "VideoCall_New", Nothing)
        If AppConfig.Audio.SampleRate <> DefaultSampleRate Then Throw New calneRel.CALNERELException(calneRel.CALNERELError.VIDEOCALL_48_SAMPLE_RATE_REQUIRED, "VideoCall_New", Nothing)

        ' The pipe is stripped because chat text travels as "name|message" and TextArrived only
        ' accepts exactly two parts after splitting on "|".
        If callerName IsNot Nothing Then callerName = callerName.Replace("|", "")
        ' Host calls always use the fixed name Host. A guest call must supply a non-empty name
        ' after the pipe removal, otherwise construction fails.
        If hostMode = True Then
            callerName = Host
        ElseIf String.IsNullOrEmpty(callerName) Then
            Throw New calneRel.CALNERELException(calneRel.CALNERELError.VIDEOCALL_INVALID_NAME, "VideoCall_New", Nothing)
        End If

        AssignID(id)
        If LicenseCheck.ComputeIlChecksum() <> ConstantSource1388.GetValue() Then Throw New Exception(LicenseCheck.GetLicenseExpiredText())

        ' Menu setup pre-checks items from m_IsHost, m_VideoInputName, m_SelectedAudioSource and
        ' m_CurrentSelectedVideoFormat, so it has to run after initialization has given those
        ' fields the call's values.
        Call_Init(password, videoSource, audioSource, hostMode, profile, callerName, directConnection, blankOnDisconnect, bandwidth, chatReturn)
        SetupAdditionalMenuOptions()
        RefreshTitle()
    End Sub

    Public ReadOnly Property ReturnChat As Boolean
        Get
            Return Me.m_ReturnChat
        End Get
    End Property

    Public ReadOnly Property IsLocalDirectConnection As Boolean
        Get
            Return Me.m_IsLocalDirectConnection
        End Get
    End Property

    Public ReadOnly Property ShowBlankOnDisconnect As Boolean
        Get
            Return Me.m_DisconnectedBlankFrame
        End Get
    End Property

    Public ReadOnly Property SelectedProfile As CallProfile
        Get
            Return Me.m_CurrentSelectedVideoFormat
        End Get
    End Property

    Public ReadOnly Property IsHost As Boolean
        Get
            Return Me.m_IsHost
        End Get
    End Property

    Public ReadOnly Property CallPassword As String
        Get
            Return Me.m_CallPassword
        End Get
    End Property

    Public ReadOnly Property VideoInputName As String
        Get
            Return Me.m_VideoInputName
        End Get
    End Property

    Public ReadOnly Property AudioInput As Integer
        Get
            Return Me.m_SelectedAudioSource
        End Get
    End Property

    Public ReadOnly Property CallKey As String
        Get
            Return Me.m_CallKey
        End Get
    End Property

    Private Sub SetupDefaultUI()
        ' The shared UI is created on first use and again once disposed, and this call then
        ' subscribes to its ChatSendText event through m_UI.
        If s_UI Is Nothing Then
            s_UI = New CallUI
        End If
        If s_UI.IsDisposed Then s_UI = New CallUI
        Me.m_UI = s_UI
    End Sub

    Public Shared Sub SetupLogger()
        ' The null test makes this a one-time setup. Later calls keep the first provider, which is
        ' registered with the WebRTC library instance.
        If m_Log Is Nothing Then
            m_Log = New FileLogProvider
            PhoenixInstance3.IceLink3Instance.SetLogProvider(m_Log)
        End If
    End Sub

    Private Sub SetupAdditionalMenuOptions()
        ' An existing strip is reused, and the call entries are appended after whatever items it
        ' already holds. m_PropertiesMenu points at the same strip, so ItemClicked covers every
        ' top-level entry.
        If Me.ContextMenuStrip Is Nothing Then Me.ContextMenuStrip = New ContextMenuStrip
        m_PropertiesMenu = Me.ContextMenuStrip
        Me.ContextMenuStrip.Items.Add(MenuTitleOpenCallManager)
        Me.ContextMenuStrip.Items.Add("-")

        ' Guests get Reconnect and hosts get Disconnect. Both are handled by text in
        ' m_PropertiesMenu_ItemClicked.
        If Me.m_IsHost = False Then
            Me.ContextMenuStrip.Items.Add(MenuTitleReconnect)
            Me.ContextMenuStrip.Items.Add("-")
        Else
            Me.ContextMenuStrip.Items.Add(MenuTitleDisconnect)
            Me.ContextMenuStrip.Items.Add("-")
        End If

        Dim tsiBlank As ToolStripMenuItem = Nothing

        'Video Source
        m_VideoSourceMenu = Me.ContextMenuStrip.Items.Add(MenuTitleVideoSource)
        ' Items are matched later by their text, so the entry equal to m_VideoInputName is
        ' pre-checked.
        For Each strVideoSource In VideoCallVideo.GetSourceNames
            tsiBlank = m_VideoSourceMenu.DropDownItems.Add(strVideoSource)
            If Me.m_VideoInputName = strVideoSource Then tsiBlank.Checked = True
        Next

        'Audio Source
        m_AudioSourceMenu = Me.ContextMenuStrip.Items.Add(MenuTitleAudioSource)
        Dim strSources() = AudioSourceSelector.GetSourceNames
        For I = 0 To strSources.Length - 1
            tsiBlank = m_AudioSourceMenu.DropDownItems.Add(strSources(I))
            ' The Tag stores the position in GetSourceNames. m_AudioSourceMenu_ItemClicked and
            ' SetupAudioSourceMenu read it back as the source index.
            tsiBlank.Tag = I
            If Me.m_SelectedAudioSource = I Then tsiBlank.Checked = True
        Next

        Me.ContextMenuStrip.Items.Add("-")

        'Current Bandwidth
        If Me.m_IsHost = True Then
            ' This entry is a disabled heading. The profile entries after it carry their
            ' CallProfile in Tag, which is how SetupFormatMenu and the click handler recognise
            ' them.
            tsiBlank = Me.ContextMenuStrip.Items.Add(MenuIncomingBandwidth)
        Else
            tsiBlank = Me.ContextMenuStrip.Items.Add(MenuOutgoingBandwidth)
        End If
        tsiBlank.Enabled = False

        For Each obwi As CallProfile In CallProfile.Menu
            tsiBlank = Me.ContextMenuStrip.Items.Add(obwi.DisplayName)
            tsiBlank.Tag = obwi
            If obwi.Key = Me.m_CurrentSelectedVideoFormat.Key Then tsiBlank.Checked = True
        Next

        'Advanced settings for the host
        If Me.m_IsHost = True Then
            ' Host-only Advanced Settings submenu. It holds the guest bandwidth list, the
            ' direct-connection toggle and the blank-on-disconnect toggle, all three being
            ' ToolStripMenuItem, which the casts in SetupDirectConnectionMenu rely on.
            Me.ContextMenuStrip.Items.Add("-")

            m_SettingsMenu = Me.ContextMenuStrip.Items.Add(MenuAdvancedSettings)
            'Request Guest Bandwidth
            m_GuestBandwidthMenu = m_SettingsMenu.DropDownItems.Add(MenuBandwidthSettings)
            ' The Auto entry has no Tag. SetupGuestBandwidthMenu and the click handler treat that
            ' as bandwidth 0.
            tsiBlank = m_GuestBandwidthMenu.DropDownItems.Add("Auto")
            For Each bavf As CallProfile In CallProfile.Menu
                tsiBlank = m_GuestBandwidthMenu.DropDownItems.Add(bavf.Bitrate & " Kbps")
                tsiBlank.Tag = bavf
            Next
            SetupGuestBandwidthMenu()

            tsiBlank = m_SettingsMenu.DropDownItems.Add(MenuDirectConnection)
            tsiBlank = m_SettingsMenu.DropDownItems.Add(MenuShowBlankOnDisconnect)
            SetupDirectConnectionMenu()
        End If
    End Sub

    Private Sub SetupDirectConnectionMenu()
        ' Check marks are re-derived from the two flags rather than toggled, so the menu always
        ' mirrors the fields after a click.
        For Each ChildMenuItem As ToolStripMenuItem In m_SettingsMenu.DropDownItems
            If Me.m_IsHost And ChildMenuItem.Text = MenuDirectConnection Then
                ChildMenuItem.Checked = m_IsLocalDirectConnection
            ElseIf ChildMenuItem.Text = MenuShowBlankOnDisconnect Then
                ChildMenuItem.Checked = m_DisconnectedBlankFrame
            End If
        Next
    End Sub

    Private Sub VideoCall_GuestBandwidthSelect(sender As Object, e As ToolStripItemClickedEventArgs) Handles m_GuestBandwidthMenu.DropDownItemClicked
        Try
            Dim bWidth As Integer = 0
            ' A click on Auto yields a Nothing Tag and therefore 0. A profile item yields its
            ' Bitrate, for example a 1000 Kbps entry stores 1000.
            Dim bFormat As CallProfile = DirectCast(e.ClickedItem.Tag, CallProfile)
            If bFormat IsNot Nothing Then bWidth = bFormat.Bitrate
            m_GuestBandwidthSelected = bWidth
            SetupGuestBandwidthMenu()
        Catch ex As Exception
            Logger.Show(ex, "Call_GuestBandwidthSelect")
        End Try
    End Sub

    Private Sub VideoCall_DirectConnectionMenu(sender As Object, e As ToolStripItemClickedEventArgs) Handles m_SettingsMenu.DropDownItemClicked
        Try
            ' Both toggles only flip the field. The direct-connection change is passed on through
            ' SetupSTUNServers and is also read by GetServers.
            If e.ClickedItem.Text = MenuDirectConnection Then
                m_IsLocalDirectConnection = Not m_IsLocalDirectConnection
                SetupSTUNServers()
            ElseIf e.ClickedItem.Text = MenuShowBlankOnDisconnect Then
                m_DisconnectedBlankFrame = Not m_DisconnectedBlankFrame
            End If
            SetupDirectConnectionMenu()
        Catch ex As Exception
            Logger.Show(ex, "Call_DirectConnectionMenu")
        End Try
    End Sub

    Private Sub SetupGuestBandwidthMenu()
        If Me.m_IsHost And m_GuestBandwidthMenu IsNot Nothing Then
            ' Exactly one entry ends up checked: Auto when the selection is 0, otherwise the
            ' profile whose Bitrate equals the selection. The value is then pushed to the live
            ' session as RemoteBandwidth when one exists.
            For Each tsmiChild As ToolStripMenuItem In m_GuestBandwidthMenu.DropDownItems
                tsmiChild.Checked = False
                Dim obwi As CallProfile = DirectCast(tsmiChild.Tag, CallProfile)
                If obwi Is Nothing Then
                    If Me.m_GuestBandwidthSelected = 0 Then tsmiChild.Checked = True
                ElseIf Me.m_GuestBandwidthSelected = obwi.Bitrate Then
                    tsmiChild.Checked = True
                End If
            Next
            If m_Session IsNot Nothing AndAlso m_Session.Instance IsNot Nothing Then m_Session.Instance.RemoteBandwidth = Me.m_GuestBandwidthSelected
        End If
    End Sub

    Public ReadOnly Property GuestBandwidth As Integer
        Get
            Return Me.m_GuestBandwidthSelected
        End Get
    End Property

    Public Shared Function GetGuestKey() As String
        Return CStr(AppHost.CallLicense.Info.productKey)
    End Function

    Public Shared Function GetServerKey() As String
        Return WebRTCSession.CreateServerKey(GetGuestKey())
    End Function

    Public Shared Function GenerateLink(ByVal a As String) As String
        Try
            ' A cached link is returned without a request. On a miss the download result is stored
            ' before being returned, and a failed download is logged and yields "" without
            ' caching, so the next call retries.
            Dim tmpClient As New WebClientTimeout(3000)
            SyncLock m_Links
                If m_Links.ContainsKey(a) = False Then m_Links.Add(a, tmpClient.DownloadString(AppConfig.Default.CallServerHost & "/shortlink.ashx?Password=" & a))
                Return m_Links(a)
            End SyncLock
        Catch ex As Exception
            Logger.WriteLine("VideoCall.GenerateLink", ex.ToString)
        End Try
        Return ""
    End Function

    Private Function ConvertTurnToStun(ByVal a As String) As String
        ' Only the prefix test ignores case; Substring(5) always drops five characters. Example:
        ' "turn:relay:3478?transport=tcp" is cut at "?" and becomes "stun:relay:3478", while
        ' "stun:..." or Nothing pass through unchanged.
        If a IsNot Nothing AndAlso a.ToLower.StartsWith("turn:") Then
            a = a.Split("?"c)(0)
            Return "stun:" & a.Substring(5)
        Else
            Return a
        End If
    End Function

    Private Sub SetupSTUNServers()
        ' Only a host call configures STUN. A False result is logged and not retried.
        If Me.m_IsHost AndAlso WebRTCSession.SetSTUN(m_SessionBandwidthKey, m_CallPassword, m_IsLocalDirectConnection) = False Then
            Logger.WriteLine("VideoCall", "Unable to configure STUN for " & m_CallPassword & " to " & m_IsLocalDirectConnection)
        End If
    End Sub

    Private Sub SetupVideoRenderer()
        ' The renderer is rebuilt on the background queue, so m_VideoRenderer changes some time
        ' after this returns. UYVY mode is turned on only for Radeon adapters.
        BackgroundWorkQueue.Enqueue(New WaitCallback(Sub(state As Object)
                                                         If Me.m_VideoRenderer IsNot Nothing Then Me.m_VideoRenderer.Dispose()
                                                         Dim uyvyMode As Boolean = False
                                                         If AppState.Host.Adapter.IsRadeon() Then
                                                             uyvyMode = True
                                                             Logger.WriteLine("VideoCall", "UYVY Compatibility mode enabled for Radeon.")
                                                         End If
                                                         Me.m_VideoRenderer = New VideoCallRenderer(Me.m_VideoCodecName, False, uyvyMode)
                                                     End Sub))
    End Sub

    Private Sub RecreateVideoStream()
        ' Both parts are created only when missing. Callers that want a new audio stream must call
        ' ReleaseAudioStream first, as SelectAudioSource does.
        If m_VideoStream Is Nothing Then m_VideoStream = CreateVideoStream()
        ConfigureAudioStream()
    End Sub

    Private Sub ConfigureAudioStream()
        If m_AudioStream Is Nothing Then m_AudioStream = New AudioSourceSelector(m_Session, Me.GetAudioStream(), m_SelectedAudioSource)
    End Sub

    Private Function CreateVideoStream() As VideoCallVideo
        Return VideoCallVideo.Create(Me.m_Session, Me.m_VideoInputName, Me.m_CurrentSelectedVideoFormat, Me.m_VideoCodecName)
    End Function

    Private Sub ReleaseAudioStream()
        If m_AudioStream IsNot Nothing Then
            m_AudioStream.Dispose()
            m_AudioStream = Nothing
        End If
    End Sub

    Private Sub UpdateAliveSeen()
        OutputTitle = "Call " & GetDisplayTitle()
    End Sub

    Private Sub ResetBlankFrame()
        If m_FrameEncoder IsNot Nothing Then
            m_FrameEncoder.Dispose()
            m_FrameEncoder = Nothing
        End If
    End Sub

    Private Sub CreateNewBlankFrame(sa As Size)
        ' Only host calls keep an encoder, so for guests m_FrameEncoder stays Nothing and
        ' FrameArrived never presents to the sink.
        If m_IsHost = False Then Exit Sub
        ResetBlankFrame()
        ' The renderer's native format picks the encoder layout: the third FrameEncoder argument
        ' is True only for NV12.
        Dim rgb As New SampleFormat(CType(m_VideoRenderer.GetNativeFormat(), SlimDX.Direct3D9.Format))
        m_VideoFormat = New VideoFormat
        With m_VideoFormat
            .OutputAspectRatio = calneRel.OutputAspectRatioType.Custom
            .FieldOrder = calneRel.FieldOrder.Progressive
            .FieldBased = False
            .FrameDuration = 333667
            .Size = sa
            ' The display width is twice the frame width. For example, a 640x360 frame gets
            ' DisplayWidth 1280, which is also handed to FrameEncoder.
            .DisplayWidth = sa.Width * 2
            .SampleAspectRatio = SampleFormat.SquarePixels
            .Interlaced = False
        End With

        SetDirectConnection(True)
        If rgb.PixelFormat = NativeFormats.NV12 Then
            m_FrameEncoder = New FrameEncoder(sa, m_VideoFormat.DisplayWidth, True)
        Else
            m_FrameEncoder = New FrameEncoder(sa, m_VideoFormat.DisplayWidth, False)
        End If
    End Sub

    Public Function GetStatsCSV() As String
        Dim sbOut As New StringBuilder
        ' The result is always the header plus four rows (video in, audio in, video out, audio
        ' out), each led by the call password. With no session or instance only the header is
        ' returned.
        sbOut.AppendLine("Key,Name,Resolution,Codec,KB,Kbps,MaxKbps,Frames,FramesPerSec,FramesLost,KeyFrames,Packets,PacketsPerSec,PacketsLost,PacketsLostPerSec,PacketsLossPercent,ResentPackets,BufferMs,Address")
        Dim m_InstanceCheck = m_Session
        If m_InstanceCheck IsNot Nothing Then
            Dim m_CurrentSession = m_InstanceCheck.Instance
            If m_CurrentSession IsNot Nothing Then
                'Receive
                Dim tmpCS = m_CurrentSession.VideoReceiveStatistics
                sbOut.AppendLine(m_CallPassword & "," & GetStatsSummaryCSV("VideoIn", tmpCS))

                tmpCS = m_CurrentSession.AudioReceiveStatistics
                sbOut.AppendLine(m_CallPassword & "," & GetStatsSummaryCSV("AudioIn", tmpCS))
                'Send
                tmpCS = m_CurrentSession.VideoSendStatistics
                sbOut.AppendLine(m_CallPassword & "," & GetStatsSummaryCSV("VideoOut", tmpCS))

                tmpCS = m_CurrentSession.AudioSendStatistics
                sbOut.AppendLine(m_CallPassword & "," & GetStatsSummaryCSV("AudioOut", tmpCS))
            End If
        End If

        Return sbOut.ToString
    End Function

    Private Function GetStatsSummaryCSV(ByVal m_UIName As String, ByVal tmpCS As WebRTCStatistics) As String
        ' Bytes/1024 gives KB, BytesPerSecond/125 gives kilobits per second (bytes×8/1000),
        ' EstimatedBitrate/1000 gives Kbps, loss is scaled by 100, and Latency/10000 is rounded
        ' for the BufferMs column.
        Return m_UIName & "," & tmpCS.GetResolution & "," & tmpCS.Codec & "," & Math.Round(tmpCS.Bytes / 1024) & "," & Math.Round(tmpCS.BytesPerSecond / 125) & "," & Math.Round(tmpCS.EstimatedBitrate / 1000) & "," & tmpCS.FramesSamples & "," & tmpCS.FramesSamplesPerSecond & "," & tmpCS.FramesSamplesLost & "," & tmpCS.KeyFrames & "," & tmpCS.Packets & "," & tmpCS.PacketsPerSecond & "," & tmpCS.PacketsLost & "," & tmpCS.PacketsLostPerSecond & "," & tmpCS.PacketLossPercent * 100 & "," & tmpCS.ResentPackets & "," & Math.Round(tmpCS.Latency / 10000, 0) & "," & tmpCS.Address
    End Function

    Friend Sub UpdateUserInterface(ByVal internalUI As calneRel.UIVideoCallStatus)
        Dim pathString As String = m_CallerString
        ' With no caller name received yet, the path line reads Ready.
        If String.IsNullOrEmpty(pathString) Then pathString = "Ready"
        ' The colour starts red and becomes green when connected. The audio and then the video
        ' check below can override it: red when no new frames arrived since the last snapshot,
        ' orange when lost frames or packets grew. Example: connected, audio fine, video frames
        ' unchanged ends up red.
        Dim tmpBackColor = Color.DarkRed

        Dim instanceCheck = Me.m_Session
        Dim m_UIStatsUp As String = ""
        Dim m_UIStatsDown As String = ""
        If instanceCheck IsNot Nothing Then
            If instanceCheck.IsConnected Then tmpBackColor = Color.DarkGreen
            Dim m_CurrentSession = instanceCheck.Instance
            If m_CurrentSession IsNot Nothing Then
                Dim ivc = m_CurrentSession.VideoReceiveStatistics
                Dim iac = m_CurrentSession.AudioReceiveStatistics
                ' Both the previous and the current snapshot must report a positive
                ' WidthSampleRate; otherwise the current one only becomes the baseline. The rate
                ' shown is the byte difference divided by 128, that is ×8÷1024, bytes to kilobits.
                If m_LastReceiveAudio.WidthSampleRate > 0 AndAlso iac.WidthSampleRate > 0 Then
                    m_UIStatsDown = iac.WidthSampleRate & "hz " & Math.Round((iac.Bytes - m_LastReceiveAudio.Bytes) / 128, 0) & " kbps " & Math.Round(iac.Latency / 10000, 0) & " ms"
                    If iac.FramesSamples = m_LastReceiveAudio.FramesSamples Then
                        tmpBackColor = Color.DarkRed
                    ElseIf iac.FramesSamplesLost > m_LastReceiveAudio.FramesSamplesLost Or iac.PacketsLost > m_LastReceiveAudio.PacketsLost Then
                        tmpBackColor = Color.Orange
                    End If
                End If

                If m_LastReceiveVideo.WidthSampleRate > 0 AndAlso ivc.WidthSampleRate > 0 Then
                    m_UIStatsUp = ivc.WidthSampleRate & "x" & ivc.Height & " " & Math.Round((ivc.Bytes - m_LastReceiveVideo.Bytes) / 128, 0) & " kbps " & ivc.FramesSamples - m_LastReceiveVideo.FramesSamples & " fps " & Math.Round(ivc.Latency / 10000, 0) & " ms"
                    If ivc.FramesSamples = m_LastReceiveVideo.FramesSamples Then
                        tmpBackColor = Color.DarkRed
                    ElseIf ivc.FramesSamplesLost > m_LastReceiveVideo.FramesSamplesLost Or ivc.PacketsLost > m_LastReceiveVideo.PacketsLost Then
                        tmpBackColor = Color.Orange
                    End If
                End If

                ' The snapshots are stored even when nothing was displayed, so the next call
                ' always compares against this one.
                Me.m_LastReceiveAudio = iac
                Me.m_LastReceiveVideo = ivc
            End If
        End If

        internalUI.UpdateTitle(Me.DisplayTitle, pathString, Me.m_CallPassword)
        ' Each control is written only when its value differs, which avoids redundant repaints on
        ' every refresh.
        If internalUI.BackTitle.BackColor <> tmpBackColor Then internalUI.BackTitle.BackColor = tmpBackColor
        If internalUI.LoadingDetails.Text <> m_UIStatsUp Then internalUI.LoadingDetails.Text = m_UIStatsUp
        If internalUI.LoadingDetails2.Text <> m_UIStatsDown Then internalUI.LoadingDetails2.Text = m_UIStatsDown
    End Sub

    Protected Overrides Sub DisposeEnd()
        ' The output is disconnected before the session is disposed, because DisconnectOutput
        ' takes the session as its argument.
        If m_VideoStream IsNot Nothing AndAlso m_Session IsNot Nothing Then
            VideoCallVideo.DisconnectOutput(Me.m_Session)
            m_VideoStream = Nothing
        End If

        If m_AudioStream IsNot Nothing Then
            m_AudioStream.Dispose()
            m_AudioStream = Nothing
        End If

        If m_Session IsNot Nothing Then
            m_Session.Dispose()
            m_Session = Nothing
        End If

        ' ResetDisplayBuffers runs after the session is gone, so no FrameArrived event can requeue
        ' surfaces it has just released.
        ResetDisplayBuffers()
        ResetBlankFrame()
        If Me.m_VideoRenderer IsNot Nothing Then
            Me.m_VideoRenderer.Dispose()
            Me.m_VideoRenderer = Nothing
        End If
        m_UI = Nothing

        MyBase.DisposeEnd()
    End Sub

    Private Sub m_Session_CodecChanged(sender As Object, e As EventArgs) Handles m_Session.CodecChanged
        ' The codec name is taken from the live instance, then the renderer and the outgoing video
        ' stream are rebuilt for it. SwapOutputs keeps the current profile and input name.
        Me.m_VideoCodecName = Me.m_Session.Instance.CodecName
        SetupVideoRenderer()

        VideoCallVideo.DisconnectOutput(Me.m_Session)
        Dim newVideoStream = CreateVideoStream()
        SwapOutputs(Me.m_VideoStream, newVideoStream, Me.m_CurrentSelectedVideoFormat, Me.m_VideoInputName)
    End Sub

    Private Sub m_Session_FrameArrived(sender As Object, e As WebRTCFrameArrivedEventArgs) Handles m_Session.FrameArrived
        Try
            ' Decode may return Nothing. In that case the event reports the last rendered size
            ' back instead of a new one.
            Dim H As WebRTCVideoSurface = Me.m_VideoRenderer.Decode(e.Data)
            e.KeyFrameNeeded = Me.m_VideoRenderer.KeyFrameNeeded
            If H IsNot Nothing Then
                ' No interval is recorded for the first frame, because m_LastArrivedTick is still
                ' 0. Later ones store the timestamp difference converted to microseconds in the
                ' four-slot ring.
                If Me.m_LastArrivedTick > 0 Then
                    Me.m_ArrivedTicks(Me.m_ArrivedTickIndex) = BrowserLauncher.TicksToMicroseconds(e.Data.Timestamp - Me.m_LastArrivedTick)
                    Me.m_ArrivedTickIndex += 1
                    If Me.m_ArrivedTickIndex >= Me.m_ArrivedTicks.Length Then Me.m_ArrivedTickIndex = 0
                End If
                Me.m_LastArrivedTick = e.Data.Timestamp

                e.Width = H.DisplayWidth
                e.Height = H.DisplayHeight

                ' A negative result drops the frame, but only when something is already queued, so
                ' an empty queue always gets a frame. A positive result adds up to two Nothing
                ' placeholders while fewer than four entries are queued; for example, 5 is clamped
                ' to 2.
                Dim m_Passed = Me.m_VideoDecimate.Decimate(e.Data.Timestamp)
                If m_Passed < 0 And Me.m_RenderSurfaces.Count > 0 Then
                    'Drop frame
                    H.Release()
                    Me.m_RenderDropFrames += 1
                    Exit Sub
                End If
                If m_Passed > 0 AndAlso Me.m_RenderSurfaces.Count < 4 Then
                    If m_Passed > 2 Then m_Passed = 2
                    SyncLock Me.m_RenderSurfaces
                        For Ix As Integer = 1 To m_Passed
                            Me.m_RenderSurfaces.Enqueue(Nothing)
                        Next
                    End SyncLock
                End If

                ' The host encoder is recreated whenever the decoded display size changes, and on
                ' the first frame.
                If (Me.m_VideoFormat Is Nothing) OrElse (Me.m_VideoFormat.Size <> H.DisplaySize) Then CreateNewBlankFrame(H.DisplaySize)

                If Me.m_Sink IsNot Nothing AndAlso Me.m_Sink.IsReady() Then
                    Dim locFrame = H.Lock
                    If locFrame IsNot Nothing Then
                        Try
                            If Me.m_FrameEncoder IsNot Nothing Then
                                ' Planes 2 and 1 are passed in swapped order. For NV12 the second
                                ' slot is overwritten with plane 1, so slots 1 and 2 both point at
                                ' the same chroma plane.
                                Dim m_strides() As Integer = {locFrame.Planes(0).Stride, locFrame.Planes(2).Stride, locFrame.Planes(1).Stride}
                                Dim m_data(2) As IntPtr
                                m_data(0) = locFrame.Planes(0).Data
                                m_data(1) = locFrame.Planes(2).Data
                                m_data(2) = locFrame.Planes(1).Data
                                If Me.m_VideoRenderer.GetNativeFormat = NativeFormats.NV12 Then
                                    m_strides(1) = m_strides(2)
                                    m_data(1) = m_data(2)
                                End If
                                Me.m_FrameEncoder.CopyToTexture(m_data, m_strides)

                                ' Each frame is presented with an end time of its timestamp plus
                                ' DefaultFrameDuration.
                                Me.m_Sink.PresentFrame(Me.m_FrameEncoder.Texture, e.Data.Timestamp, e.Data.Timestamp + DefaultFrameDuration)
                            End If
                        Finally
                            ' Unlock sits in Finally so the surface is unlocked even if the copy
                            ' or PresentFrame throws. The surface itself is still queued or
                            ' released below.
                            H.Unlock()
                        End Try
                    End If
                End If

                ' Example: with two real surfaces queued the count is 2, which is not above
                ' MaxSurfaces, so this frame is queued and the count becomes 3; the next arrival
                ' is then released and counted as dropped.
                If Me.m_NumSurfaces > MaxSurfaces Then
                    H.Release()
                    Me.m_RenderDropFrames += 1
                    Exit Sub
                Else
                    SyncLock Me.m_RenderSurfaces
                        Me.m_RenderSurfaces.Enqueue(H)
                        Me.m_NumSurfaces += 1
                    End SyncLock
                End If
            Else
                e.Width = Me.m_LastFormat.Width
                e.Height = Me.m_LastFormat.Height
            End If
        Catch ex As Exception
            Logger.WriteLine("VideoCall.Frame", ex.ToString)
            Thread.Sleep(200)
        End Try
    End Sub

    Private Sub ResetDisplayBuffers()
        SyncLock Me.m_RenderSurfaces
            ' Placeholders are dequeued without release; only real surfaces are released.
            While Me.m_RenderSurfaces.Count > 0
                Dim m_Surface = Me.m_RenderSurfaces.Dequeue
                If m_Surface IsNot Nothing Then m_Surface.Release()
            End While
            Me.m_NumSurfaces = 0
        End SyncLock
    End Sub

    Public Overrides Sub Render()
        ' Nothing is drawn or passed to the base class while the graphics device is lost.
        If Not AppState.Host.IsLost Then
            Dim m_DrawVideo As WebRTCVideoSurface = Nothing
            SyncLock Me.m_RenderSurfaces
                ' An empty queue during a connected call counts as a missed frame. A dequeued
                ' placeholder draws nothing but is not counted as missed.
                If Me.m_RenderSurfaces.Count > 0 Then
                    m_DrawVideo = Me.m_RenderSurfaces.Dequeue
                    If m_DrawVideo IsNot Nothing Then
                        Me.m_NumSurfaces -= 1
                    End If
                Else
                    If Me.m_CallConnected Then Me.m_RenderMissedFrames += 1
                End If
            End SyncLock
            If m_DrawVideo IsNot Nothing Then
                Try
                    ' On a size change the target is cleared to black and the source/target
                    ' rectangles are recalculated once, and later frames of the same size reuse
                    ' them.
                    If Me.m_LastFormat <> m_DrawVideo.Size Then
                        AppState.Host.Device.ColorFill(RenderTargets(0).PrimarySurface, New SlimDX.Color4(Color.Black))
                        Me.m_LastFormat = m_DrawVideo.Size
                        CalculateRect(m_DrawVideo.DisplaySize, m_ClientSize, m_SourceRectFinal, m_TargetRectFinal)
                    End If
                    If TypeOf m_DrawVideo Is DXVA2VideoSurface Then
                        Dim H = DirectCast(m_DrawVideo, DXVA2VideoSurface)
                        ' The extra reference taken by GetComPtr is balanced by Marshal.Release in
                        ' the outer Finally. The wrapper's Dispose releases the reference the
                        ' wrapper holds.
                        Dim ptr = H.GetComPtr() 'Increments by 1
                        Try
                            Dim srf = SlimDX.Direct3D9.Surface.FromPointer(ptr)
                            Try
                                CopySurface(srf)
                            Finally
                                If srf IsNot Nothing Then srf.Dispose() 'Releases
                            End Try
                        Finally
                            Marshal.Release(ptr)
                        End Try
                    Else
                        Dim tmpDraw = DirectCast(m_DrawVideo, SoftwareVideoSurface)
                        CopySurface(tmpDraw.Buffer.Surface)
                    End If

                    Me._ReadyToPresent(Size.Empty)
                Finally
                    ' The surface is released in Finally whether the copy succeeds or not, which
                    ' returns it to the decoder.
                    m_DrawVideo.Release()
                End Try
            ElseIf Me.m_BlankJustDisconnected Then
                ' A black frame is painted only once, on the first Render with no surface after
                ' the Disconnected handler armed the flag.
                Me.m_BlankJustDisconnected = False
                AppState.Host.Device.ColorFill(RenderTargets(0).PrimarySurface, New SlimDX.Color4(Color.Black))
                Me._ReadyToPresent(Size.Empty)
            End If

            MyBase.Render()
        End If
    End Sub

    Private Sub CopySurface(ByVal a As SlimDX.Direct3D9.Surface)
        ' Stretches the decoded surface onto the primary render target with linear filtering,
        ' using the rectangles cached when the size last changed.
        AppState.Host.Device.StretchRectangle(a, m_SourceRectFinal, RenderTargets(0).PrimarySurface, m_TargetRectFinal, SlimDX.Direct3D9.TextureFilter.Linear)
    End Sub

    Public ReadOnly Property Session As WebRTCSession
        Get
            Return Me.m_Session
        End Get
    End Property

    Public Overrides Sub StartVideo()
        ' Playback state is only a flag here; frames keep arriving from the session regardless.
        _State = calneRel.PlaybackState.Running
    End Sub

    Public Overrides Sub StopVideo()
        _State = calneRel.PlaybackState.Completed
    End Sub

    Public Overrides Sub SetupPanel(p As Panel)
        ' The source panel is added only when m_VideoOutputName has a value.
        If Me.m_VideoOutputName IsNot Nothing Then AddVideoSourcePanel(p)
        MyBase.SetupPanel(p)
    End Sub

    Protected Overrides Sub DisposeEndSTA()
        ' Menu references are cleared on the UI-thread disposal path, which detaches their
        ' WithEvents handlers.
        Me.m_PropertiesMenu = Nothing
        Me.m_VideoSourceMenu = Nothing
        Me.m_AudioSourceMenu = Nothing
        Me.m_GuestBandwidthMenu = Nothing
        Me.m_SettingsMenu = Nothing
        MyBase.DisposeEndSTA()

        'Closes the call manager when no other call remains
        Try
            ' Every listed call other than this one is counted, and the shared call manager is
            ' closed only when none remain. Any failure here is ignored.
            Dim L As Integer = 0
            Dim items = VideoCall.GetCalls()
            If items IsNot Nothing Then
                For Each x In items
                    If Object.ReferenceEquals(x, Me) = False Then
                        L += 1
                    End If
                Next
            End If
            If L = 0 Then UIHost.Forms.CallManager.Close()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub m_Session_SamplesArrived(sender As Object, e As WebRTCSamplesArrivedEventArgs) Handles m_Session.SamplesArrived
        ' Samples are written only while fewer than 200 are cached; otherwise the block is
        ' discarded, which keeps playback latency bounded.
        If Me.m_AudioRender IsNot Nothing AndAlso Me.m_AudioRender.Output.CachedSamples < 200 Then
            Me.m_AudioRender.Output.Write(e.Samples, e.SamplesLength, Me.OutputFormat, Me.OutputFormat.Channels)
            Me.m_AudioRender.Output.Play()
            Me.m_AudioRender.Output.SetCaptureTime(e.Samples, e.SamplesLength, e.Timestamp)
        End If
    End Sub

    Public Sub ToggleUserInterface()
        ' Calls from other threads are re-posted to the main form's thread with BeginInvoke, and
        ' the actual toggle runs there.
        If AppHost.MainForm.InvokeRequired Then
            AppHost.MainForm.BeginInvoke(New NotifyCallback(AddressOf ToggleUserInterface))
        Else
            ' A hidden or minimized manager is shown; a visible, non-minimized one is hidden.
            If UIHost.Forms.CallManager.Visible = False Or UIHost.Forms.CallManager.WindowState = FormWindowState.Minimized Then
                ShowUserInterface()
            Else
                UIHost.Forms.CallManager.Hide()
            End If
        End If
    End Sub

    Public Sub ShowUserInterface()
        ' The shared UI control is added to the call manager only once, docked to fill it.
        If Object.ReferenceEquals(Me.m_UI.Parent, UIHost.Forms.CallManager) = False Then
            Me.m_UI.Dock = DockStyle.Fill
            UIHost.Forms.CallManager.Controls.Add(Me.m_UI)
        End If
        AppHost.MainForm.DisplayForm(UIHost.Forms.CallManager)
    End Sub

    Private Sub m_PropertiesMenu_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles m_PropertiesMenu.ItemClicked
        Try
            Dim details = e.ClickedItem.Text
            Select Case details
                ' Reconnect, Disconnect and Open Call Manager are matched by text and return
                ' early. Any other item is treated as a profile entry through its Tag.
                Case MenuTitleOpenCallManager
                    ShowUserInterface()
                    Exit Sub
                Case MenuTitleReconnect
                    If Me.m_Session.Instance IsNot Nothing Then
                        Me.m_Session.Instance.Connect()
                    End If
                    Exit Sub
                Case MenuTitleDisconnect
                    If Me.m_Session.Instance IsNot Nothing Then
                        Me.m_Session.Instance.Disconnect()
                    End If
                    Exit Sub
            End Select

            Dim obwi As CallProfile = DirectCast(e.ClickedItem.Tag, CallProfile)

            ' The profile switch is skipped for the already selected profile and when the input is
            ' named None. The new stream is offered to every call, and each adopts it only if it
            ' shares this call's old stream.
            If obwi IsNot Nothing AndAlso obwi.Key <> Me.m_CurrentSelectedVideoFormat.Key AndAlso Me.m_VideoInputName <> "None" Then
                Dim tmpVideoStream = VideoCallVideo.CreateForProfile(Me.m_Session, obwi, Me.m_VideoInputName, Me.m_VideoCodecName)

                Dim oldVideoStream = Me.m_VideoStream
                For Each tmpCall In VideoCall.GetCalls
                    tmpCall.SwapOutputs(oldVideoStream, tmpVideoStream, obwi, Me.m_VideoInputName)
                Next
            End If
        Catch ex As Exception
            Logger.Show(ex, "Call_Properties")
        End Try
    End Sub

    Private Sub m_AudioSourceMenu_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles m_AudioSourceMenu.DropDownItemClicked
        Try
            ' The Tag is the index stored when the menu was built.
            Dim lIndex = CInt(e.ClickedItem.Tag)
            If lIndex >= 0 Then
                SelectAudioSource(lIndex)
            End If
        Catch ex As Exception
            Logger.Show(ex, "Call_AudioSourceSelect")
        End Try
    End Sub

    Public Sub SelectAudioSource(ByVal a As Integer)
        ' The program sound output is told about the source on every call, even when it is
        ' unchanged. The triggers and the stream rebuild happen only on an actual change.
        AppState.ProgramSound.Output.Audio.SetCallSource(a)
        If a <> Me.m_SelectedAudioSource Then
            ' The trigger for the old source is switched off before the new one is switched on.
            SetVideoCallAudioSource(Me.m_SelectedAudioSource, False)
            Me.m_SelectedAudioSource = a
            SetVideoCallAudioSource(Me.m_SelectedAudioSource, True)
            ' The audio stream is rebuilt only if one existed. ReleaseAudioStream must come first
            ' because ConfigureAudioStream only creates a stream when none is set.
            If Me.m_AudioStream IsNot Nothing Then
                ReleaseAudioStream()
                RecreateVideoStream()
                SetupAudioSourceMenu()
            End If
        End If
    End Sub

    Private Sub SetupTriggers(a As String, b As Boolean)
        ChangeDispatcher.Dispatch(Me, New DynamicInputChange("VideoCall", a, b))
    End Sub

    Private Sub SetVideoCallAudioSource(ByVal a As Integer, ByVal b As Boolean)
        ' Indexes 0 to 8 map to Master, Headphones and buses A to G. Any other index fires no
        ' trigger.
        Select Case a
            Case 0
                Me.SetupTriggers("AudioSourceMaster", b)
            Case 1
                Me.SetupTriggers("AudioSourceHeadphones", b)
            Case 2
                Me.SetupTriggers("AudioSourceBusA", b)
            Case 3
                Me.SetupTriggers("AudioSourceBusB", b)
            Case 4
                Me.SetupTriggers("AudioSourceBusC", b)
            Case 5
                Me.SetupTriggers("AudioSourceBusD", b)
            Case 6
                Me.SetupTriggers("AudioSourceBusE", b)
            Case 7
                Me.SetupTriggers("AudioSourceBusF", b)
            Case 8
                Me.SetupTriggers("AudioSourceBusG", b)
        End Select
    End Sub

    Public Sub SelectAudioSource(ByVal strAudioSource As String)
        Dim m_AudioSources = AudioSourceSelector.GetSourceNames
        Dim intLoop As Integer

        For intLoop = 0 To m_AudioSources.Length - 1
            ' Source names are compared with spaces removed and in lower case, but the argument is
            ' only lower-cased. For example, "BusA" or "busa" matches "Bus A" but "Bus A" does
            ' not, which fits the space-free names WriteStateXML stores. When nothing matches,
            ' nothing changes.
            If m_AudioSources(intLoop).ToLower.Replace(" ", "") = strAudioSource.ToLower Then
                SelectAudioSource(intLoop)
                Exit Sub
            End If
        Next
    End Sub

    Private Sub m_VideoSourceMenu_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles m_VideoSourceMenu.DropDownItemClicked
        Try
            Dim strVideoSource = e.ClickedItem.Text
            ApplyVideoSource(strVideoSource)
        Catch ex As Exception
            Logger.Show(ex, "Call_VideoSourceSelect")
        End Try
    End Sub

    Private Sub ApplyVideoSource(ByVal m_SelectedVideoSource As String)
        ' Selecting the current input does nothing. Otherwise the input name is set before
        ' CreateVideoStream runs, so the new stream uses the chosen source.
        If m_SelectedVideoSource <> Me.m_VideoInputName Then
            Me.m_VideoInputName = m_SelectedVideoSource

            Dim obwi = Me.m_CurrentSelectedVideoFormat
            Dim newVideoStream As VideoCallVideo
            Dim oldVideoStream = Me.m_VideoStream
            newVideoStream = Nothing

            VideoCallVideo.DisconnectOutput(Me.m_Session)
            newVideoStream = CreateVideoStream()

            SwapOutputs(oldVideoStream, newVideoStream, obwi, m_SelectedVideoSource)
        End If
    End Sub

    Public Sub SelectVideoSource(ByVal strVideoSource As String)
        Dim m_VideoSourceNames = VideoCallVideo.GetSourceNames
        Dim intLoop As Integer

        For intLoop = 0 To m_VideoSourceNames.Length - 1
            ' Matching follows the same rule as SelectAudioSource: spaces removed from the known
            ' names, the argument only lower-cased. The known name, not the argument, is then
            ' applied.
            If m_VideoSourceNames(intLoop).ToLower.Replace(" ", "") = strVideoSource.ToLower Then
                ApplyVideoSource(m_VideoSourceNames(intLoop))
                Exit Sub
            End If
        Next
    End Sub

    Protected Sub SwapOutputs(ByVal a As VideoCallVideo,
                              ByVal b As VideoCallVideo,
                              ByVal c As CallProfile,
                              ByVal d As String)
        ' Only a call whose current stream is a acts, which lets callers loop over all calls. b is
        ' only tested for Nothing: when set, a fresh stream is built from the profile and input
        ' just assigned; when Nothing, video and audio are cleared.
        If ReferenceEquals(Me.m_VideoStream, a) Then
            Me.m_CurrentSelectedVideoFormat = c
            Me.m_VideoInputName = d
            If b Is Nothing Then
                Me.m_VideoStream = Nothing
                ReleaseAudioStream()
            Else
                Me.m_VideoStream = CreateVideoStream()
                ConfigureAudioStream()
            End If
            ' All three menus are re-checked from the fields, so they match the new state.
            SetupFormatMenu()
            SetupVideoSourceMenu()
            SetupAudioSourceMenu()
        End If
    End Sub

    Protected Sub SetupAudioSourceMenu()
        For Each item As ToolStripItem In m_AudioSourceMenu.DropDownItems
            If TypeOf item Is ToolStripMenuItem Then
                Dim ChildMenuItem As ToolStripMenuItem = DirectCast(item, ToolStripMenuItem)

                ' The Integer index is compared with the Tag object stored at menu build time.
                If Me.m_SelectedAudioSource = ChildMenuItem.Tag Then
                    ChildMenuItem.Checked = True
                Else
                    ChildMenuItem.Checked = False
                End If
            End If
        Next
    End Sub

    Protected Sub SetupVideoSourceMenu()
        For Each item As ToolStripItem In m_VideoSourceMenu.DropDownItems
            If TypeOf item Is ToolStripMenuItem Then
                Dim ChildMenuItem As ToolStripMenuItem = DirectCast(item, ToolStripMenuItem)

                If item.Text = Me.m_VideoInputName Then
                    ChildMenuItem.Checked = True
                Else
                    ChildMenuItem.Checked = False
                End If
            End If
        Next
    End Sub

    Protected Sub SetupFormatMenu()
        ' Only top-level items whose Tag is a CallProfile are profile entries. Headings,
        ' separators and submenus are skipped.
        For Each tsiParent As ToolStripItem In m_PropertiesMenu.Items
            If TypeOf tsiParent Is ToolStripMenuItem Then
                Dim obwi = DirectCast(tsiParent.Tag, CallProfile)
                If obwi IsNot Nothing Then
                    Dim ChildMenuItem = DirectCast(tsiParent, ToolStripMenuItem)

                    If obwi.Key = Me.m_CurrentSelectedVideoFormat.Key Then
                        ChildMenuItem.Checked = True
                    Else
                        ChildMenuItem.Checked = False
                    End If
                End If
            End If
        Next
    End Sub

    Private Function GetDisplayTitle() As String
        ' The caller name received over text takes precedence, and the session key is used until
        ' one arrives.
        If String.IsNullOrEmpty(Me.m_CallerString) = False Then
            Return Me.m_CallerString
        End If
        Return m_Session.Key
    End Function

    Private Sub m_Session_Connected(sender As Object, e As EventArgs) Handles m_Session.Connected
        ' The flag enables missed-frame counting in Render. The outgoing stream is triggered, the
        ' UI status is posted and the input's OnCallConnected trigger is checked.
        Me.m_CallConnected = True
        If Me.m_VideoStream IsNot Nothing Then
            Me.m_VideoStream.Trigger()
        End If
        If m_UI IsNot Nothing Then
            m_UI.StatusAdd(GetDisplayTitle, "Call Connected", Color.DarkGreen, True)
        End If

        If Trigger IsNot Nothing Then
            Trigger.Check(calneRel.InputTriggerType.OnCallConnected)
        End If
    End Sub

    Private Sub m_Session_Disconnected(sender As Object, e As EventArgs) Handles m_Session.Disconnected
        Me.m_CallConnected = False
        If m_UI IsNot Nothing Then
            m_UI.StatusAdd(GetDisplayTitle, "Call Disconnected", Color.DarkRed, True)
        End If

        If Trigger IsNot Nothing Then
            Trigger.Check(calneRel.InputTriggerType.OnCallDisconnected)
        End If

        ' This only arms the flag. Render clears it after painting one black frame.
        If Me.m_DisconnectedBlankFrame = True Then Me.m_BlankJustDisconnected = True
    End Sub

    Private Sub m_Session_LogArrived(sender As Object, e As WebRTCTextArrivedEventArgs) Handles m_Session.LogArrived
        ' A message is posted only when its type differs from the previous one, so repeats of a
        ' type are suppressed.
        If e.Type <> Me.m_LastMessageType Then
            Dim m_LogType As String = GetDisplayTitle()
            Dim m_LogMessage As String = e.Text
            Dim m_LogTitle = e.Type
            Select Case m_LogTitle
                ' Candidate events exit before m_LastMessageType is updated, so they post nothing
                ' and leave the repeat filter unchanged.
                Case "CandidateCreated"
                    m_LogMessage = "Connection in progress, working out best network path for caller to reach us..."
                    Exit Sub
                Case "OfferAnswerCreated"
                    m_LogMessage = "Sending our reply to initiate the call..."
                Case "OfferAnswerReceived"
                    m_LogMessage = "Caller has made initial contact!"
                Case "CandidateReceived"
                    m_LogMessage = "Connection in progress, working out best network path to reach caller..."
                    Exit Sub
                Case Else
                    If String.IsNullOrEmpty(m_LogMessage) Then m_LogMessage = e.Type
            End Select
            Dim tmpColor As Color = Color.DarkOrange
            ' Types containing Exception or Error are shown in red; all others in orange.
            If m_LogTitle.Contains("Exception") Or m_LogTitle.Contains("Error") Then tmpColor = Color.DarkRed
            If m_UI IsNot Nothing Then
                m_UI.StatusAdd(m_LogType, m_LogMessage, tmpColor, False)
            End If
        End If
        Me.m_LastMessageType = e.Type
    End Sub

    Private Sub m_Session_TextArrived(sender As Object, e As WebRTCTextArrivedEventArgs) Handles m_Session.TextArrived
        If String.IsNullOrEmpty(e.Text) = False Then
            Select Case e.Type
                Case "chat"
                    ' A chat is accepted only when it splits into exactly two parts. For example,
                    ' "Guest|hi" shows Guest and hi, while "a|b|c" is ignored.
                    Dim chatDetails = e.Text.Split("|"c)
                    If chatDetails.Length = 2 Then
                        If m_UI IsNot Nothing Then
                            m_UI.StatusAdd(chatDetails(0), chatDetails(1), Color.DarkBlue, False)
                        End If
                        calneRel.SystemSoundPlayer.Play("Notification.SMS")
                        'Forward to other calls
                        For Each tmpOne In VideoCall.GetCalls
                            ' Chats are relayed only between host calls: this call and the target
                            ' must both be hosts, and the message is never sent back to this call.
                            If Not Object.ReferenceEquals(tmpOne, Me) AndAlso (Me.m_IsHost And tmpOne.IsHost) Then
                                tmpOne.VideoCall_SendText(e.Type, e.Text)
                            End If
                        Next
                    End If
                Case "caller"
                    ' The caller text becomes the display name used by titles and status lines.
                    Me.m_CallerString = e.Text
                    UpdateAliveSeen()
                    UpdateTitle()
            End Select
        End If
    End Sub

    Friend Shared Function GetCalls() As VideoCall()
        Dim output As New List(Of VideoCall)
        ' Every channel input that is a VideoCall is returned, including ones being disposed. An
        ' absent input list gives an empty array.
        Dim tmpArray = AppState.Channels.Inputs
        If tmpArray IsNot Nothing Then
            For Each tmpOne In tmpArray
                If TypeOf tmpOne Is VideoCall Then
                    output.Add(DirectCast(tmpOne, VideoCall))
                End If
            Next
        End If
        Return output.ToArray
    End Function

    Private Sub m_UI_ChatSendText(sender As Object, e As WebRTCTextArrivedEventArgs) Handles m_UI.ChatSendText
        VideoCall_SendText(e.Type, e.Text)
    End Sub

    Protected Sub VideoCall_SendText(ByVal strType As String, ByVal strText As String)
        ' Sending is skipped without a session, and any failure is discarded silently.
        Try
            Dim instanceCheck = Me.m_Session
            If instanceCheck IsNot Nothing Then
                instanceCheck.WriteText(strType, strText)
            End If
        Catch
        End Try
    End Sub

    Public ReadOnly Property VideoSink As SinkRegistry
        Get
            Return Me.m_Sink
        End Get
    End Property

    Public Function Reset() As AudioFormat
        ' Despite its name, this returns the current audio format, or Nothing without a stream.
        ' The IResettable reset is IResettable_Reset further down.
        Dim tmpAudio As AudioStream = Me.GetAudioStream()
        If tmpAudio IsNot Nothing Then Return tmpAudio.Format
        Return Nothing
    End Function

    Public Function GetVideoFormat() As VideoFormat
        Return Me.m_VideoFormat
    End Function

    Public ReadOnly Property FrameMissedCount As Integer
        Get
            Return Me.m_RenderMissedFrames
        End Get
    End Property

    Public ReadOnly Property FrameDroppedCount As Integer
        Get
            Return Me.m_RenderDropFrames
        End Get
    End Property

    Public ReadOnly Property FrameArrivedTimeLogs As String
        Get
            ' Reports the last drawn size followed by the four ring slots in index order, for
            ' example "1280x720 33366 33300 33400 33350".
            Return Me.m_LastFormat.Width & "x" & Me.m_LastFormat.Height & " " & Me.m_ArrivedTicks(0) & " " & Me.m_ArrivedTicks(1) & " " & Me.m_ArrivedTicks(2) & " " & Me.m_ArrivedTicks(3)
        End Get
    End Property

    Public ReadOnly Property FrameQueued As Integer
        Get
            Return Me.m_NumSurfaces
        End Get
    End Property

    Public Sub ResetFrameCount()
        Me.m_RenderMissedFrames = 0
        Me.m_RenderDropFrames = 0
    End Sub

    Private Sub IResettable_Reset() Implements IResettable.Reset
        ResetFrameCount()
    End Sub

    Public ReadOnly Property FrameCallSystemDropped As Integer
        Get
            Return 0
        End Get
    End Property

    Private ReadOnly Property IOutputProvider_Name As String Implements IOutputProvider.Name
        Get
            ' Before a session exists the base input name is used.
            If m_Session IsNot Nothing Then
                Return "Call " & m_Session.Key
            End If
            Return MyBase.Name
        End Get
    End Property

    Private ReadOnly Property IOutputProvider_UniqueID As String Implements IOutputProvider.UniqueID
        Get
            Return Me.OutputID.ToString
        End Get
    End Property

    Private ReadOnly Property IOutputProvider_Type As OutputType Implements IOutputProvider.Type
        Get
            Return OutputType.Call
        End Get
    End Property

    Public Function GetServers() As WebRTCServer() Implements IWebRTCServerProvider.GetServers
        Dim l As New List(Of WebRTCServer)
        Try
            ' The list is refreshed from the call password each time. On failure the previous list
            ' is used, which at first is only the default STUN entry.
            Me.m_TURNServers = WebRTCServer.GetServers(Me.CallPassword)
        Catch ex As Exception
            Logger.WriteLine("VideoCall", "Could not retrieve TURN servers: " & ex.ToString)
        End Try

        ' In direct mode only the first entry is returned, converted to STUN, so no relay is
        ' offered. Example: a first entry "turn:relay:3478?transport=udp" yields a single
        ' "stun:relay:3478".
        If Me.m_IsLocalDirectConnection = True AndAlso Me.m_TURNServers.Length > 0 Then
            Dim m_AddServer As New WebRTCServer
            m_AddServer.Server = ConvertTurnToStun(Me.m_TURNServers(0))
            l.Add(m_AddServer)
        Else
            For Each strServer In Me.m_TURNServers
                Dim m_AddServer As New WebRTCServer
                m_AddServer.Server = strServer
                ' TURN entries get credentials derived from m_SessionBandwidthKey: a fixed prefix
                ' plus the key as user name, and the key as password. STUN entries carry none.
                If m_AddServer.Server.ToLower.StartsWith("turn:") Then
                    m_AddServer.Username = "vmixclient-" & Me.m_SessionBandwidthKey
                    m_AddServer.Password = Me.m_SessionBandwidthKey
                End If

                l.Add(m_AddServer)
            Next
        End If
        Return l.ToArray
    End Function

    Private Function GetVideoCallAudioSource() As String
        If m_AudioSources Is Nothing Then m_AudioSources = AudioSourceSelector.GetSourceNames
        ' The selected index is range-checked against the cached names, so an out-of-range index
        ' gives "" and WriteStateXML then omits the audio attribute.
        If m_AudioSources IsNot Nothing AndAlso m_AudioSources.Length > Me.m_SelectedAudioSource AndAlso Me.m_SelectedAudioSource >= 0 Then
            Return m_AudioSources(Me.m_SelectedAudioSource)
        End If
        Return ""
    End Function

    Public Overrides Sub WriteStateXML(node As XmlNode)
        MyBase.WriteStateXML(node)
        Dim m_NewAttribute As XmlAttribute
        m_NewAttribute = node.OwnerDocument.CreateAttribute("callPassword")
        m_NewAttribute.InnerText = Me.m_CallPassword
        node.Attributes.Append(m_NewAttribute)

        m_NewAttribute = node.OwnerDocument.CreateAttribute("callConnected")
        m_NewAttribute.InnerText = Me.m_CallConnected.ToString
        node.Attributes.Append(m_NewAttribute)

        If String.IsNullOrEmpty(Me.m_VideoInputName) = False Then
            m_NewAttribute = node.OwnerDocument.CreateAttribute("callVideoSource")
            ' Spaces are removed so the stored value can be passed back to SelectVideoSource,
            ' which compares against space-free names.
            m_NewAttribute.InnerText = Me.m_VideoInputName.Replace(" ", "")
            node.Attributes.Append(m_NewAttribute)
        End If

        Dim tmpName = GetVideoCallAudioSource()
        If String.IsNullOrEmpty(tmpName) = False Then
            m_NewAttribute = node.OwnerDocument.CreateAttribute("callAudioSource")
            m_NewAttribute.InnerText = tmpName.Replace(" ", "")
            node.Attributes.Append(m_NewAttribute)
        End If
    End Sub

    Private Class FileLogProvider
        Implements PhoenixLibrary.IWebRTCLogProvider

        Private m_FileName As String
        Private WithEvents m_Thread As AsyncLogWriter(Of String)

        Public Sub New()
            m_Thread = New AsyncLogWriter(Of String)
            ' The file name is fixed at creation with the date of that moment. Messages written
            ' later still go to the same file.
            m_FileName = AppHost.GetLogFolder() & "\call" & Now.ToString("yyyyMMdd") & ".log"
            m_Thread.Start()
        End Sub

        Public Sub WriteLog(message As String, ex As Exception) Implements PhoenixLibrary.IWebRTCLogProvider.WriteLog
            Try
                If m_Thread IsNot Nothing Then
                    ' Each message is prefixed with the current time and a comma, and an
                    ' exception, when given, is queued as a separate line.
                    m_Thread.Enqueue(Now.ToString() & "," & message)
                    If ex IsNot Nothing Then m_Thread.Enqueue(ex.ToString())
                End If
            Catch ex2 As Exception
            End Try
        End Sub

        Private Sub m_Thread_ItemCompleted(sender As Object, e As LogWriteArgs(Of String)) Handles m_Thread.ItemCompleted
            ' Items already marked handled are skipped. Others are appended to the file one line
            ' at a time, with write failures ignored.
            If Not e.Handled Then
                Try
                    Using sw As New IO.StreamWriter(m_FileName, True)
                        sw.WriteLine(e.Item)
                    End Using
                Catch ex As Exception
                End Try
            End If
        End Sub
    End Class
End Class
