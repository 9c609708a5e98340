' Hosts a replay recorder as a switchable video input. ReplayInput owns a ReplayRecorder with two
' ReplayChannel objects: it shows the first channel itself and hands the second to a companion
' ReplayPreviewInput. It also drives a replay control that is docked or floats in its own form, a
' mini control inside the input panel, and a multi-view renderer. User actions arrive from
' control, form, multi-view and external-controller handlers and from ExecuteShortcutAction; most
' resolve a channel through GetActiveChannel, act on it or on the session's event lists, then
' refresh through UpdateEventList or RefreshAll. Channel notifications return through
' Channel_EventRaised. A shared instance field allows one replay input at a time, and UI updates
' are posted to the main form's thread.
Option Strict On
Option Explicit On
Option Infer Off
Imports System.Xml
Imports calneRel
Imports calneRel.Replay

''' <summary>
''' Implements IResettable so Reset can clear the first channel's missed-frame counter. Nearly all
''' state hangs off m_Player, and most members expect it to exist between CreatePlayer and
''' DisposePlayer.
''' </summary>
Friend Class ReplayInput
    Inherits VideoInput
    Implements IResettable

#Region "Constants"

    ''' <summary>
    ''' The output of a replay input is "Output"
    ''' </summary>
    Public Const OutputName As String = "Output"

#End Region

#Region "Member Variables"

    ''' <summary>
    ''' The replay player
    ''' </summary>
    Private WithEvents m_Player As ReplayRecorder

    Private m_OutputTexture As SharedTexture

    ''' <summary>
    ''' Written by SetRange from the stop time after conversion by BrowserLauncher.ToTicks.
    ''' </summary>
    Private m_EndOfBuffer As Long

    Private LastPrime As Integer

    Private m_ChangingPrime As Integer

    ''' <summary>
    ''' Pending-buffer count above which the fast tick logs every stream's backlog; a stream with 6
    ''' or more pending buffers triggers the log line.
    ''' </summary>
    Private Const BufferWarningLevel As Integer = 5

    ''' <summary>
    ''' The replay UI
    ''' </summary>
    Private WithEvents m_ReplayUI As ReplayControl

    ''' <summary>
    ''' The Mini Replay UI
    ''' </summary>
    Private WithEvents m_ReplayUIMini As ReplayMiniControl

    ''' <summary>
    ''' The second replay channel shown as its own input
    ''' </summary>
    Private m_ReplayPreview As ReplayPreviewInput = Nothing

    ''' <summary>
    ''' Feeds the player's audio into the mixer sinks chosen in ConfigureAudio. It is replaced
    ''' whenever audio is reconfigured and is disposed before the recorder in DisposePlayer.
    ''' </summary>
    Private m_AudioSink As StreamSink

    Private m_rate As Double

    ''' <summary>
    ''' The external windows form with replay controls
    ''' </summary>
    Private WithEvents m_ReplayForm As frmReplayController

    ''' <summary>
    ''' Built from m_Player at the end of CreatePlayer and shared by the export window and the
    ''' export-last-event shortcut, so its FormatName and DefaultFileName apply to both.
    ''' </summary>
    Private m_Exporter As ReplayExporter = Nothing

    ''' <summary>
    ''' Set when the floating form's preview splitter is resized and cleared again by the fast tick.
    ''' </summary>
    Private m_PreviewResized As Boolean = False

    ''' <summary>
    ''' Taken from AppState.Controller once construction succeeds. Because the field is WithEvents,
    ''' ControlReceived goes to Controller_ControlReceived, and setting it to Nothing during
    ''' disposal detaches that handler.
    ''' </summary>
    Private WithEvents m_ReplayController As ExternalController

    ''' <summary>
    ''' When True, Render flags the textures of both this input and the preview input as changed on
    ''' every frame.
    ''' </summary>
    Private m_ForceTextureChanged As Boolean = False

    ''' <summary>
    ''' Panel that hosts m_ReplayUI in the main window; showing, docking and hiding the replay UI
    ''' all go through AppState.Panels with this panel.
    ''' </summary>
    Private m_Panel As ReplayPanelHost

    ''' <summary>
    ''' Value the ReplayUpdateSelectedSpeedDefault shortcut passes to the channel's SetVolume.
    ''' </summary>
    Public Const DefaultRate As Double = 0.0

    ''' <summary>
    ''' Holds the multiview screen to display the meters
    ''' </summary>
    Private m_ReplayScreen As ReplayDisplay

    ''' <summary>
    ''' Handles the multi-view layout
    ''' </summary>
    Private WithEvents m_MultiViewRenderer As MultiViewRenderer

    ''' <summary>
    ''' The one live replay input, or Nothing. It is set only after the player and menus are built,
    ''' and it is cleared in DisposeUI and DisposeEnd, so a constructor that throws leaves it
    ''' Nothing.
    ''' </summary>
    Private Shared instance As ReplayInput = Nothing

#End Region

#Region "Constructor / Destruction"

    ''' <summary>
    ''' The guards run in order and each aborts construction with its own error code: an existing
    ''' replay input, a running multi-recorder, then a process that is not 64-bit. Automation is
    ''' paused and its timer reset after the first check and before the other two.
    ''' </summary>
    Public Sub New(id As Guid, fileName As String)

        'Check for error conditions
        If GetActiveInstance() IsNot Nothing Then
            Throw New VMIXException(VMIXError.REPLAY_ALREADY_IN_USE, "ReplayInput_New", Nothing)
        End If

        AppHost.Automation.Pause()
        AppHost.Automation.ResetTimer()

        If AppState.MultiCorder IsNot Nothing AndAlso AppState.MultiCorder.IsRunning Then
            Throw New VMIXException(VMIXError.REPLAY_MULTICORDER_ERROR, "ReplayInput_New", Nothing)
        End If

        If Not PointerMath.Is64Bit() Then
            Throw New VMIXException(VMIXError.REPLAY_64BIT_REQUIRED, "Replay_New", Nothing)
        End If

        Me.SetId(id)
        Me.InitSource(fileName)
        ' If CreatePlayer throws, DisposeEnd releases whatever was built. Any error from that
        ' cleanup is swallowed, so the bare Throw rethrows the original exception with its stack
        ' trace intact.
        Try
            Me.CreatePlayer(fileName)
        Catch
            Try
                DisposeEnd()
            Catch
            End Try
            Throw
        End Try

        Me.InitializeMenu()
        _SetupMenu()
        Me.UpdateFields()

        ' Registered only after everything above has succeeded, so a failure leaves
        ' GetActiveInstance returning Nothing and a later construction can pass the first guard.
        instance = Me

        ' The replay control lives in a new host panel here. ShowReplayWindow reparents the same
        ' control into the floating form when the UI is undocked.
        m_Panel = AppState.Panels.NewPanel
        m_Panel.SetContent(m_ReplayUI)
        m_ReplayController = AppState.Controller

    End Sub

#End Region

    ''' <summary>
    ''' Base-class rate entry point. It targets the current channel and lets the channel update its
    ''' UI.
    ''' </summary>
    Public Overrides Sub SetRate(newRate As Double)
        Me.ApplyRate(ReplayChannelType.Current, newRate, True)
    End Sub

    ''' <summary>
    ''' Clamps the speed to 0..1, so -0.2 becomes 0 and 1.5 becomes 1, and applies it to the channel
    ''' from GetActiveChannel. In AB mode that is always the active channel, whatever channelType
    ''' asks for. CurrentRate and the speed controls follow only when the channel is the current
    ''' one, so setting the speed of a non-current channel leaves the shared speed display alone.
    ''' </summary>
    Protected Sub ApplyRate(channelType As ReplayChannelType, rate As Double, updateUI As Boolean)

        'Clip the new rate to 0 to 1
        If rate < 0.0 Then
            rate = 0.0
        End If
        If rate >= 1.0 Then
            rate = 1.0
        End If

        Dim ch As ReplayChannel = Me.GetActiveChannel(channelType)
        If ch IsNot Nothing Then
            ch.SetSpeed(rate, False, updateUI)
            If Me.IsCurrentChannel(ch) Then
                ' Reads the channel's Speed back instead of using rate, so CurrentRate holds
                ' whatever value the channel settled on after SetSpeed.
                CurrentRate = ch.Speed
                Me.UpdateSpeedController()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Re-posts itself to the main form's thread when called from elsewhere, so channel events
    ''' raised on other threads can still update controls safely through the form's invoke queue.
    ''' </summary>
    Private Sub UpdateSpeedController()
        If AppHost.MainForm.InvokeRequired Then
            AppHost.MainForm.BeginInvoke(New NotifyCallback(Sub() Me.UpdateSpeedController()))
        ElseIf m_ReplayUI IsNot Nothing Then
            m_ReplayUI.SpeedValue = CurrentRate

            If m_SpeedController IsNot Nothing Then
                ' The controller works in hundredths: a rate of 0.5 becomes 50 and 1.0 becomes
                ' 100. The value is written only when it lies within the controller's Minimum and
                ' Maximum; otherwise the controller keeps its old position.
                Dim iVal As Integer = CInt(CurrentRate * 100)
                If iVal <= m_SpeedController.Maximum AndAlso iVal >= m_SpeedController.Minimum Then
                    m_SpeedController.Value = iVal
                End If
            End If
        End If
    End Sub

    Protected Overrides Function SupportsFastRate() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Subscribes to EventRaised on player channels 0 and 1. RemoveChannelHandlers detaches the
    ''' same pair, so a disposed input stops receiving channel events.
    ''' </summary>
    Private Sub AddChannelHandlers()
        Dim ch As ReplayChannel

        For c As Integer = 0 To 1
            ch = m_Player(c)
            If ch IsNot Nothing Then
                AddHandler ch.EventRaised, AddressOf Channel_EventRaised
            End If
        Next
    End Sub

    Private Sub RemoveChannelHandlers()
        ' Reads m_Player into a local once, so the null check and the loop use the same recorder
        ' even if the field is cleared in between.
        Dim p As ReplayRecorder = m_Player
        If p IsNot Nothing Then
            Dim ch As ReplayChannel
            For c As Integer = 0 To 1
                ch = p(c)
                If ch IsNot Nothing Then
                    RemoveHandler ch.EventRaised, AddressOf Channel_EventRaised
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Publishes per-channel camera tallies named with an A or B prefix (channel number 1 is B, any
    ''' other is A) for Camera1 to Camera8. The unprefixed CameraN tallies are written only when
    ''' this channel is the current one. For example, channel 0 on angle 2 sets ACamera3 on and the
    ''' other seven A tallies off. An angle outside 0..7 turns all eight off.
    ''' </summary>
    Private Sub UpdateCameraTallies(ch As ReplayChannel)
        If ch IsNot Nothing Then
            Dim tc As String = "A"
            If ch.ChannelNumber = 1 Then tc = "B"

            Dim isCurrent As Boolean
            Dim used As Integer = ch.Angle
            isCurrent = Me.IsCurrentChannel(ch)

            For c As Integer = 0 To 7
                If used = c Then
                    Me.SetTally(tc & "Camera" & (c + 1), True)
                    If isCurrent Then
                        Me.SetTally("Camera" & (c + 1), True)
                    End If
                Else
                    Me.SetTally(tc & "Camera" & (c + 1), False)
                    If isCurrent Then
                        Me.SetTally("Camera" & (c + 1), False)
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Covers both channels so both prefixed sets stay correct; the unprefixed set ends up
    ''' following the current channel, because only that channel writes it.
    ''' </summary>
    Private Sub UpdateAllTallies()
        If m_Player IsNot Nothing Then
            Me.UpdateCameraTallies(m_Player.FirstChannel)
            Me.UpdateCameraTallies(m_Player.SecondChannel)
        End If
    End Sub

    ''' <summary>
    ''' Single dispatcher for both channels' EventRaised. Most cases touch the replay control only
    ''' when the raising channel is the player's active channel, so the inactive channel's time, end
    ''' state and speed never overwrite what the control shows.
    ''' </summary>
    Private Sub Channel_EventRaised(sender As Object, e As ReplayEventArgs)
        Dim ch As ReplayChannel = DirectCast(sender, ReplayChannel)
        Dim active As ReplayChannel = m_Player.ActiveChannel

        Dim cm As Integer
        Dim clip As ChannelInfo
        Dim clips As ChannelInfo()
        Dim updated As ChannelInfo

        Select Case e.Kind
            Case ReplayChange.Info
                If active Is ch Then
                    Me.UpdateClipInfo(e.Time, e.Speed, e.Duration, e.Clip, e.Position, e.Name, e.Text)
                End If

            ' An angle change on either channel copies both channels' angles into the session's
            ' CameraSelection, so the saved selection holds the pair. The control's indexer for
            ' that channel number is then updated, outputs are refreshed and all tallies are
            ' republished.
            Case ReplayChange.Angle
                cm = ch.Angle

                m_Player.Session.CameraSelection(0) = m_Player(0).Angle
                m_Player.Session.CameraSelection(1) = m_Player(1).Angle
                m_ReplayUI(ch.ChannelNumber) = cm
                Me.RefreshAll()
                Me.UpdateAllTallies()

            Case ReplayChange.AtEnd
                If active Is ch Then
                    m_ReplayUI.AtEnd = e.Flag
                End If

            ' The replacement is copied and becomes the channel's only clip, with play and refresh
            ' flags off. The control selects the copy only when this is the active channel.
            Case ReplayChange.ClipReplaced
                If e.Clip IsNot Nothing Then
                    clip = e.Clip.Copy()
                    clips = New ChannelInfo(0) {}
                    clips(0) = clip
                    ch.SetClips(clips, False, False)
                    If active Is ch Then
                        m_ReplayUI.SelectItem(clip)
                    End If
                End If

            ' When the event flag is set and the input showing this channel is on air, the
            ' session's out transition runs over OutDuration. As long as an input maps to the
            ' channel, the play state and the channel display refresh in either case.
            Case ReplayChange.Finished
                Dim input As CallPanelBase = Me.GetInputForChannel(ch)
                If input IsNot Nothing Then
                    If e.Flag AndAlso input Is AppState.Channels.Active Then
                        Dim effect As String = m_Player.Session.OutTransition
                        Me.PlayTransition(DirectCast(input, VideoInput), effect, m_Player.Session.OutDuration, True)
                    End If
                    If active Is ch Then m_ReplayUI.RefreshPlayState()
                    ch.RefreshDisplay()
                End If

            ' The flag is copied into a local and SetLive is posted to the main form's thread, so
            ' the queued call uses the value carried by this event.
            Case ReplayChange.Live
                If active Is ch Then
                    Dim live As Boolean = e.Flag
                    AppHost.MainForm.BeginInvoke(New NotifyCallback(Sub() Me.SetLive(live)))
                End If

            ' For the active channel, Playing feeds the control's IsLocked2 and the Playing tally.
            ' The main channel also refreshes the play buttons. The preview input updates its play
            ' state when its own channel changed, or in AB mode for either channel.
            Case ReplayChange.Playing
                If active Is ch Then
                    m_ReplayUI.IsLocked2 = active.Playing
                    Me.SetTally("Playing", active.Playing)
                End If

                If ch Is MainChannel Then
                    Me.UpdatePlayButtons()
                End If

                If m_ReplayPreview IsNot Nothing AndAlso (ch Is m_ReplayPreview.Channel Or m_Player.ChannelMode = ReplayChannelMode.AB) Then
                    m_ReplayPreview.UpdatePlayState()
                End If

            ' The updated clip is copied before it is written into the control's list, so the list
            ' item is not the instance carried by the event.
            Case ReplayChange.ClipUpdated
                If e.Clip IsNot Nothing Then
                    updated = e.Clip.Copy()
                    m_Player.UpdateListItem(m_ReplayUI.ChannelList, updated)
                End If

            Case ReplayChange.Speed
                If active Is ch Then
                    CurrentRate = active.Speed
                    Me.UpdateSpeedController()
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Converts absolute times into offsets from the oldest retained segment. With
    ''' OldestSegmentTicks at 2,000, a clip time of 5,000 is shown as 3,000 and a player
    ''' ChannelPosition of 9,000 as 7,000. Speed, duration, clip, position, name and text pass
    ''' through unchanged.
    ''' </summary>
    Private Sub UpdateClipInfo(time As Long, speed As Single, duration As Long, clip As ChannelInfo, position As Long, name As String, text As String)
        m_ReplayUI.SetClipInfo(time - m_Player.OldestSegmentTicks, m_Player.ChannelPosition - m_Player.OldestSegmentTicks, speed, duration, clip, position, name, text)
    End Sub

    ''' <summary>
    ''' Attaches the first channel to this input and the second to the existing ReplayPreviewInput,
    ''' if there is one; AssignSecondaryInput ignores Nothing. The aspect ratio is taken from the
    ''' host.
    ''' </summary>
    Private Sub InitializePreview()
        Me.AttachChannel(m_Player.FirstChannel)
        Me.AssignSecondaryInput(ReplayPreviewInput.GetCurrent(), True)
        AspectRatio = CType(AppState.Host.AspectRatio, InputAspectRatioType)
    End Sub

    ''' <summary>
    ''' Build order matters. The recorder and its channel handlers come first, then audio, then the
    ''' floating form and the replay control, because the control, mini control, display and
    ''' multi-view are built from objects created earlier. Sources are configured without raising
    ''' errors, so a bad camera is logged rather than blocking creation. The exporter is created and
    ''' the channels synchronized last.
    ''' </summary>
    Private Sub CreatePlayer(fileName As String)
        InputType = VideoType.Replay
        FilePath = fileName
        FileTitle = My.Computer.FileSystem.GetName(fileName)

        m_Player = New ReplayRecorder(fileName)
        m_Player.SetChannelPosition(0L)
        Me.AddChannelHandlers()
        Me.InitializePreview()
        Me.ConfigureAudio()

        m_ReplayForm = New frmReplayController()
        m_ReplayForm.CreateControl()
        ButtonTheme.Apply(m_ReplayForm)

        m_ReplayUI = New ReplayControl(m_Player)
        m_ReplayUI.CreateControl()
        m_ReplayUI.Dock = DockStyle.Fill
        m_ReplayUI.MusicEnabled = m_Player.Session.MusicEnabled
        m_ReplayUI.PreviewEnabled = My.Settings.ReplayPreviewEnabled

        m_ReplayUIMini = New ReplayMiniControl(m_ReplayUI)
        m_ReplayUIMini.CreateControl()

        Me.UpdateEventList(True, Nothing)

        ' The multi-view display is sized to the host's back buffer rather than to the form, and
        ' it draws into the form's DisplayPanel.
        Dim screenSize As New Size(AppState.Host.PresentParameters.BackBufferWidth, AppState.Host.PresentParameters.BackBufferHeight)
        m_ReplayScreen = New ReplayDisplay(screenSize, m_ReplayForm.DisplayPanel)

        Me.UpdateMultiView()
        Me.ConfigureSources(False, False)
        Me.RefreshAll()
        Me.UpdateActiveChannel()

        m_Exporter = New ReplayExporter(m_Player)
        m_Player.SyncChannels()
    End Sub

    ''' <summary>
    ''' Rebuilds the renderer only when there is none or the player's slot count differs from the
    ''' renderer's, since slot count is fixed when the renderer is built. The old renderer goes to
    ''' AppHost.ReleaseAfterFrame instead of being disposed here. Because the field is WithEvents,
    ''' the ViewClicked handler moves to the new renderer on assignment. The form's aspect ratio is
    ''' refreshed on every call.
    ''' </summary>
    Private Sub UpdateMultiView()
        Dim previous As MultiViewRenderer = m_MultiViewRenderer
        If m_MultiViewRenderer Is Nothing OrElse m_MultiViewRenderer.SlotCount <> m_Player.SlotCount Then
            m_MultiViewRenderer = New MultiViewRenderer(AppState.Host.Device, m_ReplayScreen, m_Player.SlotCount, m_Player.FirstChannel, m_Player.SecondChannel)
            If previous IsNot Nothing Then AppHost.ReleaseAfterFrame(previous)
        End If
        If m_ReplayForm IsNot Nothing Then m_ReplayForm.Ratio = m_MultiViewRenderer.GetAspectRatio()
    End Sub

    ''' <summary>
    ''' Recomputes the slot count and tells the control. With one slot or none, both channels are
    ''' put back on angle 0 so neither keeps an angle beyond the available slots. The multi-view is
    ''' then rebuilt if the count changed.
    ''' </summary>
    Private Sub UpdateCameraCount()
        m_Player.UpdateSlotCount()
        m_ReplayUI.CameraCount = m_Player.SlotCount
        If m_Player.SlotCount <= 1 Then
            m_Player.FirstChannel.SetAngle(0, False, False)
            m_Player.SecondChannel.SetAngle(0, False, False)
        End If
        Me.UpdateMultiView()
    End Sub

    ''' <summary>
    ''' Maps the session's master-audio choice onto the mixer channel type; any value not listed
    ''' stays Master. The previous sink is disposed first, so only one StreamSink reads from the
    ''' player at a time.
    ''' </summary>
    Private Sub ConfigureAudio()
        If m_AudioSink IsNot Nothing Then
            m_AudioSink.Dispose()
            m_AudioSink = Nothing
        End If

        Dim channelType As AudioChannelType = AudioChannelType.Master
        Select Case m_Player.Session.MasterAudioChannels
            Case ReplayMasterAudioChannels.MA
                channelType = AudioChannelType.MA
            Case ReplayMasterAudioChannels.BusA
                channelType = AudioChannelType.BusA
            Case ReplayMasterAudioChannels.BusB
                channelType = AudioChannelType.BusB
            Case ReplayMasterAudioChannels.BusC
                channelType = AudioChannelType.BusC
            Case ReplayMasterAudioChannels.BusD
                channelType = AudioChannelType.BusD
            Case ReplayMasterAudioChannels.BusE
                channelType = AudioChannelType.BusE
            Case ReplayMasterAudioChannels.BusF
                channelType = AudioChannelType.BusF
            Case ReplayMasterAudioChannels.BusG
                channelType = AudioChannelType.BusG
            Case ReplayMasterAudioChannels.FG
                channelType = AudioChannelType.FG
        End Select

        Dim sinks As SinkRegistry = AppState.ProgramSound.Audio.Mixer.GetSinks(channelType)
        Dim audioFormat As AudioFormat = AppState.ProgramSound.Audio.Mixer.GetFormat(channelType)
        ' If the mixer has no sinks for the chosen channel, both the sinks and the format fall
        ' back to Master, so format and sinks come from the same mixer channel.
        If sinks Is Nothing Then
            sinks = AppState.ProgramSound.Audio.Mixer.GetSinks(AudioChannelType.Master)
            audioFormat = AppState.ProgramSound.Audio.Mixer.GetFormat(AudioChannelType.Master)
        End If

        ' The player's audio stream takes the chosen channel's sample rate, bit depth and channel
        ' count plus the host latency before the sink is created. Both use the session's audio
        ' slot.
        m_Player.ConfigureAudioStream(m_Player.Session.GetAudioSlot(), audioFormat.SampleRate, audioFormat.BitsPerSample, audioFormat.Channels, True, AppState.Host.GetAudioLatency())
        m_AudioSink = New StreamSink(m_Player, sinks)
        m_AudioSink.Slot = m_Player.Session.GetAudioSlot()
    End Sub

    ''' <summary>
    ''' Posts itself to the main form's thread when needed, then shows the replay host panel.
    ''' </summary>
    Public Sub QueueRefresh()
        If AppHost.MainForm.InvokeRequired Then
            AppHost.MainForm.BeginInvoke(New NotifyCallback(Sub() Me.QueueRefresh()))
        Else
            AppState.Panels.ShowPanel(m_Panel)
        End If
    End Sub

    ''' <summary>
    ''' Saves the preview height and form placement only while the floating form is visible, so a
    ''' hidden form does not overwrite the last undocked layout.
    ''' </summary>
    Private Sub SaveWindowLayout()
        If m_ReplayForm.Visible Then
            My.Settings.ReplayPreviewHeight = m_ReplayForm.PreviewPanel.Height
            WindowPlacement.Save(m_ReplayForm, My.Settings.ReplayPosition, My.Settings.ReplayMaximised)
        End If
    End Sub

    ''' <summary>
    ''' When undocked, reparents the replay control into the form's controls panel and restores the
    ''' saved placement. A saved preview height is applied only when it is positive and smaller than
    ''' the form, so 0, or a height from a larger form, is ignored. When docked, the floating layout
    ''' is saved instead. Main-form layout stays suspended and is resumed in Finally even if a step
    ''' throws.
    ''' </summary>
    Friend Sub ShowReplayWindow()
        With AppHost.MainForm
            .SuspendLayout()
            Try
                If My.Settings.ReplayUndocked Then
                    m_ReplayUI.Parent = m_ReplayForm.ControlsPanel
                    WindowPlacement.Show(m_ReplayForm, My.Settings.ReplayPosition, My.Settings.ReplayMaximised)
                    If My.Settings.ReplayPreviewHeight < m_ReplayForm.Height And My.Settings.ReplayPreviewHeight > 0 Then
                        m_ReplayForm.PreviewPanel.Height = My.Settings.ReplayPreviewHeight
                    End If
                    m_ReplayForm.PreviewPanel.Visible = m_ReplayUI.PreviewEnabled
                    m_ReplayUI.HelpLinkButton.Visible = True
                Else
                    m_ReplayUI.HelpLinkButton.Visible = False
                    Me.SaveWindowLayout()
                End If
                Me.UpdateEventList(True, Nothing)
                m_ReplayUI.ApplyToolTips()
            Finally
                .ResumeLayout()
            End Try
        End With
    End Sub

#Region "External Winform"

    ''' <summary>
    ''' Closing the floating form only hides the host panel and refreshes the panel layout; the
    ''' replay UI objects stay alive.
    ''' </summary>
    Private Sub ReplayForm_FormClose(sender As Object, e As EventArgs) Handles m_ReplayForm.FormClose
        If m_Panel IsNot Nothing Then
            m_Panel.Visible = False
            AppState.Panels.RefreshPanels()
        End If
    End Sub

    Private Sub ReplayForm_FormDock(sender As Object, e As EventArgs) Handles m_ReplayForm.FormDock
        AppState.Panels.DockPanel(m_Panel)
    End Sub

#End Region

    Friend Sub SaveLayoutSuspended()
        With AppHost.MainForm
            .SuspendLayout()
            Try
                Me.SaveWindowLayout()
            Finally
                .ResumeLayout()
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Applies the channel mode held by the replay control when the control raises ReplayLoaded.
    ''' </summary>
    Private Sub ReplayUI_ChannelModeChanged(sender As Object, e As EventArgs) Handles m_ReplayUI.ReplayLoaded
        Me.SetChannelMode(m_ReplayUI.ChannelMode)
    End Sub

    ''' <summary>
    ''' The mode decides how GetActiveChannel resolves channels, so UpdateActiveChannel follows to
    ''' reapply the active channel's saved UI state, speed and tallies.
    ''' </summary>
    Public Sub SetChannelMode(mode As ReplayChannelMode)
        m_Player.SetChannelMode(mode)
        Me.UpdateActiveChannel()
    End Sub

    Private Sub ReplayUI_Swap(sender As Object, e As EventArgs) Handles m_ReplayUI.ReplayClosed
        Me.SwapReplayChannels()
    End Sub

    ''' <summary>
    ''' Pushes the active channel's saved state into the control, adopts its speed as CurrentRate,
    ''' then refreshes the speed controls and both channels' tallies.
    ''' </summary>
    Private Sub UpdateActiveChannel()
        Dim ch As ReplayChannel = m_Player.ActiveChannel
        If ch IsNot Nothing Then
            ch.SaveState(m_ReplayUI)
            CurrentRate = ch.Speed
            Me.UpdateSpeedController()
            Me.UpdateAllTallies()
        End If
    End Sub

    Private Sub ReplayUI_PlayNext(sender As Object, e As EventArgs) Handles m_ReplayUI.LoopToggled
        Dim ch As ReplayChannel = m_Player.ActiveChannel
        If ch IsNot Nothing Then ch.PauseRender()
    End Sub

    Private Sub ReplayUI_SetClips(sender As Object, e As ReplayChannelEventArgs) Handles m_ReplayUI.SeekRequested
        Dim ch As ReplayChannel = Me.GetActiveChannel(ReplayChannelType.Current)
        If ch IsNot Nothing Then
            ch.SetClips(e.Channels, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Persists the preview setting and toggles the form's preview panel only while the replay
    ''' panel is visible, so changes made while it is hidden are not saved.
    ''' </summary>
    Private Sub ReplayUI_PreviewEnabledChanged(sender As Object, e As EventArgs) Handles m_ReplayUI.DragStarted
        If AppState.Panels.IsPanelVisible(m_Panel) Then
            My.Settings.ReplayPreviewEnabled = m_ReplayUI.PreviewEnabled
            My.Settings.Save()
            m_ReplayForm.PreviewPanel.Visible = m_ReplayUI.PreviewEnabled
        End If
    End Sub

    ''' <summary>
    ''' Copies the renderer field into a local, so the null check and both calls use one object even
    ''' if UpdateMultiView or DisposeUI replaces the field in between. Meters for this input and the
    ''' preview input are drawn before the base class updates its own.
    ''' </summary>
    Public Overrides Sub UpdateMeters()
        Dim renderer As MultiViewRenderer = m_MultiViewRenderer
        If renderer IsNot Nothing Then
            renderer.UpdateVolumes()
            renderer.DrawMeters(Me, m_ReplayPreview)
        End If

        MyBase.UpdateMeters()
    End Sub

    ''' <summary>
    ''' This is called if we have to configure one or more sources
    ''' </summary>
    Public Sub ConfigureSources(ByVal srcs() As CameraSource, ByVal bFailInt As Boolean, ByVal bForce As Boolean)
        ' Errors are collected per camera in this builder, so one bad source does not stop the
        ' others. They are raised as a single error only when bFailInt is set; otherwise they are
        ' only logged.
        Dim sb As New System.Text.StringBuilder
        Dim cam As Boolean
        Dim ret As ChannelOutput

        For c As Integer = 0 To srcs.Length - 1
            ' The loop stops outright at the automation's excluded index or at the session's
            ' camera count, and no later source is considered. For example, with CameraCount 3 and
            ' four sources, only indices 0 to 2 are configured; with an excluded index of 1, only
            ' index 0 is.
            If c = AppHost.Automation.GetExcludedIndex() Or c = m_Player.Session.CameraCount Then Exit For

            If srcs(c) IsNot Nothing Then
                Try
                    cam = False
                    ' A source that already feeds an active channel output is not set again unless
                    ' bForce is set.
                    For Each ret In m_Player.ChannelOutputs
                        If ret IsNot Nothing AndAlso (ret.Source.Equals(srcs(c)) And ret.IsActive) Then
                            cam = True
                            Exit For
                        End If
                    Next

                    If Not cam Or bForce Then
                        m_Player.SetCameraSource(c, srcs(c))
                    End If

                Catch ex As Exception
                    sb.AppendLine("Camera" & (c + 1) & ": " & ex.Message)
                    Logger.Log("ReplayInput_ConfigureSource" & (c + 1), ex.ToString)
                End Try
            End If
        Next

        ' The combined error is raised only after every camera up to the stop point has been
        ' attempted.
        If bFailInt AndAlso sb.Length > 0 Then
            Throw New VMIXException(VMIXError.REPLAY_ERROR_SOURCE_CONFIGURATION, "ReplayInput_ConfigureSources",
                                                New ReplayException(sb.ToString))
        End If

        ' When errors are not raised, the camera count, multi-view, column names and shaders are
        ' still refreshed from whatever did get configured.
        Me.UpdateCameraCount()
        Me.RefreshAll()
        Me.UpdateCameraNames()
        m_Player.SaveVideoShaders()

    End Sub

    ''' <summary>
    ''' Rebuilds the source list from the session's stored source names and ids, one per configured
    ''' camera, and applies it through the public overload.
    ''' </summary>
    Private Sub ConfigureSources(ByVal bFailInt As Boolean, ByVal bForce As Boolean)
        Dim src As New List(Of CameraSource)
        For c As Integer = 0 To m_Player.Session.CameraCount - 1
            src.Add(CameraSource.Create(m_Player.Session(c).SourceName, m_Player.Session(c).SourceId))
        Next

        Me.ConfigureSources(src.ToArray, bFailInt, bForce)
    End Sub

    ''' <summary>
    ''' Reapplies the session's sources only while not recording. It does not force, so sources
    ''' already feeding active outputs are not set again.
    ''' </summary>
    Public Sub EnsureSourcesConfigured()
        If Not m_Player.IsRecording Then
            Me.ConfigureSources(False, False)
        End If
    End Sub

    ''' <summary>
    ''' Column titles prefer the source's own title, then the linked input's display title, and
    ''' otherwise use an empty string. An empty output slot clears its column.
    ''' </summary>
    Private Sub UpdateCameraNames()
        Dim d() As ChannelOutput = Nothing
        If m_Player IsNot Nothing Then d = m_Player.ChannelOutputs

        If d IsNot Nothing AndAlso m_ReplayUI IsNot Nothing Then
            Dim sName As String
            For c As Integer = 0 To d.Length - 1
                sName = ""
                If d(c) IsNot Nothing Then
                    If d(c).Source.HasOwnTitle Then
                        sName = d(c).Source.DisplayTitle
                    ElseIf d(c).Source.Input IsNot Nothing Then
                        sName = d(c).Source.Input.DisplayTitle
                    End If
                End If
                m_ReplayUI.SetColumnTitle(c, sName)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Configures sources with errors raised, so a bad camera stops the start before
    ''' StartRecording2 runs. Afterwards the record indicators, the tally and live mode are switched
    ''' on. It does nothing when already recording.
    ''' </summary>
    Public Sub StartRecording()
        If m_Player IsNot Nothing AndAlso Not m_Player.IsRecording Then
            Me.ConfigureSources(True, False)
            m_Player.StartRecording2()
            Me.UpdateRecordingState()
            Me.SetLive(True)
        End If
    End Sub

    ''' <summary>
    ''' Stops the recorder without checking that it was running, then refreshes the record
    ''' indicators and leaves live mode.
    ''' </summary>
    Public Sub StopRecording()
        If m_Player IsNot Nothing Then
            m_Player.StopRecording2()
            Me.UpdateRecordingState()
            Me.SetLive(False)
        End If
    End Sub

    Public Function IsRecording() As Boolean
        If m_Player IsNot Nothing Then
            Return m_Player.IsRecording
        End If
        Return False
    End Function

    Public Function IsLive() As Boolean
        If m_ReplayUI IsNot Nothing Then
            Return m_ReplayUI.IsLocked
        End If
        Return False
    End Function

    ''' <summary>
    ''' The control's IsMuted flag holds the live-mode state. ApplyLive runs only when the flag
    ''' actually changes, so repeated calls with the same value do nothing.
    ''' </summary>
    Private Sub SetLive(ByVal bLive As Boolean)
        If bLive <> m_ReplayUI.IsMuted Then
            m_ReplayUI.IsMuted = bLive
            Me.ApplyLive()
        End If
    End Sub

    ''' <summary>
    ''' Entering live clears IsLocked2 and enables player rendering; leaving live disables it. The
    ''' value is read from the control, so SetLive must update IsMuted before this runs.
    ''' </summary>
    Private Sub ApplyLive()
        If m_ReplayUI.IsMuted Then m_ReplayUI.IsLocked2 = False
        If m_Player IsNot Nothing Then m_Player.SetRenderEnabled(m_ReplayUI.IsMuted)
        Me.RefreshAll()
    End Sub

#Region "Preview"

    ''' <summary>
    ''' Widens the input panel by the preview width, then appends the mini control at the new right
    ''' edge and widens again by the control's width. RegisterNewInput later finds this panel as the
    ''' mini control's parent.
    ''' </summary>
    Public Overrides Sub SetupPanel(ByVal p As Panel)
        Me.PreparePanel(p)
        Me.ShowPreview(p, True, True)

        p.Width += PreviewSize.Width

        'Add the Mini replay UI to the panel.
        ButtonTheme.Apply(m_ReplayUIMini)
        p.Controls.Add(m_ReplayUIMini)

        m_ReplayUIMini.Left = p.Width
        p.Width += m_ReplayUIMini.Width
    End Sub

#End Region

    ''' <summary>
    ''' The preview input gets a fresh Guid and is added to the channel list, then shown in the
    ''' panel that SetupPanel placed the mini control in, so SetupPanel must have run first.
    ''' </summary>
    Public Sub RegisterNewInput()
        Dim preview As New ReplayPreviewInput(Guid.NewGuid)
        Dim pnl As Panel = DirectCast(m_ReplayUIMini.Parent, Panel)
        AppState.Channels.AddInput(preview, True, True, False)
        AppState.Channels.ShowInputPanel(pnl, preview)
    End Sub

    ''' <summary>
    ''' Sets the input that shows the second replay channel
    ''' </summary>
    Public Sub AssignSecondaryInput(ByVal p As ReplayPreviewInput, ByVal setSource As Boolean)
        ' Nothing is ignored. With setSource the preview input is pointed back at this input, and
        ' then the player's second channel is attached to it.
        If p IsNot Nothing Then
            m_ReplayPreview = p
            If setSource Then m_ReplayPreview.SetSource(Me)

            Dim ch As ReplayChannel = m_Player.SecondChannel
            p.AttachChannel(ch)
        End If
    End Sub

    ''' <summary>
    ''' Holds the player lock for the whole swap. In AB mode only the two angles are exchanged, and
    ''' both are read before either is set. Otherwise the player swaps its channels, and this input,
    ''' the preview input, the outputs and the renderer are each rebound to the new pair before the
    ''' active channel's state is reapplied.
    ''' </summary>
    Public Sub SwapReplayChannels()
        If m_Player IsNot Nothing Then
            Dim first, second As ReplayChannel
            Dim secondAngle, firstAngle As Integer
            Dim newFirst, newSecond As ReplayChannel
            Dim renderer As MultiViewRenderer

            SyncLock m_Player
                If m_Player.ChannelMode = ReplayChannelMode.AB Then
                    first = m_Player.FirstChannel
                    second = m_Player.SecondChannel
                    secondAngle = second.Angle
                    firstAngle = first.Angle
                    second.SetAngle(firstAngle, False, True)
                    first.SetAngle(secondAngle, True, True)
                    Return
                End If

                m_Player.SwapChannels()
                newFirst = m_Player.FirstChannel
                newSecond = m_Player.SecondChannel
                Me.SwapChannel(newFirst)
                If m_ReplayPreview IsNot Nothing Then m_ReplayPreview.SwapChannel(newSecond)
                Me.SwapOutputs(newFirst, newSecond)
                renderer = m_MultiViewRenderer
                If renderer IsNot Nothing Then renderer.SetChannels(newFirst, newSecond)
                Me.UpdateActiveChannel()
            End SyncLock
        End If
    End Sub

    ''' <summary>
    ''' Both bindings are built from the outputs before either Bind call, so each captures its
    ''' output as it was before the swap and the two outputs end up exchanged.
    ''' </summary>
    Private Sub SwapOutputs(first As ReplayChannel, second As ReplayChannel)
        Dim secondBinding As New OutputBinding(second.Player.Output)
        Dim firstBinding As New OutputBinding(first.Player.Output)
        secondBinding.Bind(first.Player.Output)
        firstBinding.Bind(second.Player.Output)
    End Sub

    Public Overrides Sub OnTrigger(o As ILifecycle, overrideAutoPlay As Boolean)
        Me.TriggerInput(o, overrideAutoPlay)
    End Sub

    Private Function IsPlayingEvents() As Boolean
        Dim p As ReplayRecorder = m_Player
        If p IsNot Nothing Then
            Dim ch As ReplayChannel = p.ActiveChannel
            If ch IsNot Nothing Then Return ch.ActiveRenderer.IsPlaying()
        End If
        Return False
    End Function

    ''' <summary>
    ''' Texture-change flags are raised first. The base render runs only when at least one channel
    ''' has a frame ready, and that path also flags the preview input. The multi-view draws the
    ''' active channel on every call unless the host has paused rendering, whether or not a frame
    ''' was ready.
    ''' </summary>
    Public Overrides Sub Render()
        If m_ForceTextureChanged Then
            SetTextureChanged()
            If m_ReplayPreview IsNot Nothing Then m_ReplayPreview.SetTextureChanged()
        End If

        If m_Player IsNot Nothing AndAlso m_Player.AnyChannelReady() Then
            _ReadyToPresent(PresentState)
            If m_ReplayPreview IsNot Nothing Then m_ReplayPreview.SetTextureChanged()
            MyBase.Render()
        End If

        If Not AppState.Host.RenderPaused Then
            Dim renderer As MultiViewRenderer = m_MultiViewRenderer
            If renderer IsNot Nothing Then
                Dim ch As ReplayChannel = m_Player.ActiveChannel
                If ch IsNot Nothing Then renderer.DrawChannel(ch)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds a replay element with the live and recording flags, the channel mode, the selected
    ''' event list for the current, A and B channels, camera angles for A and B, speeds formatted
    ''' with AppHost.FormatProvider, and timecode child elements. Lists and angles are written
    ''' 1-based: an A channel with SelectedIndex 0 and Angle 2 writes eventsA as 1 and cameraA as 3.
    ''' Nothing is added unless both the player and the replay control exist.
    ''' </summary>
    Public Overrides Sub WriteStateXML(node As XmlNode)
        MyBase.WriteStateXML(node)

        If m_Player IsNot Nothing AndAlso m_ReplayUI IsNot Nothing Then
            Dim attr As XmlAttribute
            Dim current, chA, chB As ReplayChannel
            Dim replay As XmlNode = node.OwnerDocument.CreateElement("replay")

            ' Live comes from the control's IsMuted and recording from IsOutput, the same flags
            ' SetLive and UpdateRecordingState keep in step.
            attr = node.OwnerDocument.CreateAttribute("live")
            attr.InnerText = m_ReplayUI.IsMuted.ToString()
            replay.Attributes.Append(attr)

            attr = node.OwnerDocument.CreateAttribute("recording")
            attr.InnerText = m_ReplayUI.IsOutput.ToString()
            replay.Attributes.Append(attr)

            attr = node.OwnerDocument.CreateAttribute("channelMode")
            attr.InnerText = m_Player.ChannelMode.ToString()
            replay.Attributes.Append(attr)

            ' The current channel goes through GetChannel, so it is the player's active channel
            ' even in AB mode; A and B always mean the first and second channel.
            current = Me.GetChannel(ReplayChannelType.Current)
            If current IsNot Nothing Then
                attr = node.OwnerDocument.CreateAttribute("events")
                attr.InnerText = CStr(current.SelectedIndex + 1)
                replay.Attributes.Append(attr)
            End If

            chA = Me.GetChannel(ReplayChannelType.A)
            If chA IsNot Nothing Then
                attr = node.OwnerDocument.CreateAttribute("eventsA")
                attr.InnerText = CStr(chA.SelectedIndex + 1)
                replay.Attributes.Append(attr)
            End If

            chB = Me.GetChannel(ReplayChannelType.B)
            If chB IsNot Nothing Then
                attr = node.OwnerDocument.CreateAttribute("eventsB")
                attr.InnerText = CStr(chB.SelectedIndex + 1)
                replay.Attributes.Append(attr)
            End If

            If chA IsNot Nothing Then
                attr = node.OwnerDocument.CreateAttribute("cameraA")
                attr.InnerText = CStr(chA.Angle + 1)
                replay.Attributes.Append(attr)
            End If

            If chB IsNot Nothing Then
                attr = node.OwnerDocument.CreateAttribute("cameraB")
                attr.InnerText = CStr(chB.Angle + 1)
                replay.Attributes.Append(attr)
            End If

            If current IsNot Nothing Then
                attr = node.OwnerDocument.CreateAttribute("speed")
                attr.InnerText = current.Speed.ToString(AppHost.FormatProvider)
                replay.Attributes.Append(attr)
            End If

            If chA IsNot Nothing Then
                attr = node.OwnerDocument.CreateAttribute("speedA")
                attr.InnerText = chA.Speed.ToString(AppHost.FormatProvider)
                replay.Attributes.Append(attr)
            End If

            If chB IsNot Nothing Then
                attr = node.OwnerDocument.CreateAttribute("speedB")
                attr.InnerText = chB.Speed.ToString(AppHost.FormatProvider)
                replay.Attributes.Append(attr)
            End If

            Dim timecode As XmlNode
            If current IsNot Nothing Then
                timecode = node.OwnerDocument.CreateElement("timecode")
                ' Timecodes use a fixed custom pattern of date, a literal T, 24-hour time and
                ' three fractional-second digits.
                timecode.InnerText = current.DisplayTime.ToString("yyyy-MM-ddTHH:mm:ss.fff")
                replay.AppendChild(timecode)
            End If

            Dim timecodeA As XmlNode
            If chA IsNot Nothing Then
                timecodeA = node.OwnerDocument.CreateElement("timecodeA")
                timecodeA.InnerText = chA.DisplayTime.ToString("yyyy-MM-ddTHH:mm:ss.fff")
                replay.AppendChild(timecodeA)
            End If

            Dim timecodeB As XmlNode
            If chB IsNot Nothing Then
                timecodeB = node.OwnerDocument.CreateElement("timecodeB")
                timecodeB.InnerText = chB.DisplayTime.ToString("yyyy-MM-ddTHH:mm:ss.fff")
                replay.AppendChild(timecodeB)
            End If

            node.AppendChild(replay)
        End If
    End Sub

#Region "Event list editing"

    ''' <summary>
    ''' For each clip, copies it from list e.Index into list e.Count following the session's sort
    ''' setting, then refreshes the whole list. Errors are shown to the user.
    ''' </summary>
    Private Sub ReplayUI_CopyEvents(sender As Object, e As ReplayChannelEventArgs) Handles m_ReplayUI.CameraSwapped
        Try
            For Each clip As ChannelInfo In e.Channels
                m_Player.Session.Events.Copy(clip, e.Index, e.Count, m_Player.Session.SortEvents)
            Next
            Me.UpdateEventList(True, Nothing)
        Catch ex As Exception
            Logger.Show(ex, "Replay_CopyEvents")
        End Try
    End Sub

    ''' <summary>
    ''' Chooses the insert position in list e.Count. By default it is the end of the list. With a
    ''' target it is just after the target, or at the target's own position when IsAudible is set.
    ''' With no target and IsAudible it is the start. A target that is not found gives -1 + 1 = 0,
    ''' and any negative result is clamped to 0. For example, a target at 3 pastes from 4, or from 3
    ''' with IsAudible.
    ''' </summary>
    Private Sub ReplayUI_PasteEvents(sender As Object, e As ReplayChannelEventArgs) Handles m_ReplayUI.ColumnName
        Dim index As Integer
        Try
            index = m_Player.Session.Events.Count(e.Count)
            If e.Target IsNot Nothing Then
                index = m_Player.Session.Events.IndexOf(e.Count, e.Target) + 1
                If e.IsAudible Then index -= 1
            ElseIf e.IsAudible Then
                index = 0
            End If
            If index < 0 Then index = 0

            ' Each clip is cloned before insertion, so the list never shares an instance with the
            ' source, and the clips are placed one after another.
            For Each clip As ChannelInfo In e.Channels
                m_Player.Session.Events.Insert(e.Count, index, DirectCast(clip.Clone(), ChannelInfo))
                index += 1
            Next
            Me.UpdateEventList(True, Nothing)
        Catch ex As Exception
            Logger.Show(ex, "Replay_PasteEvents")
        End Try
    End Sub

    ''' <summary>
    ''' Moves each clip from list e.Index to list e.Count following the sort setting, then
    ''' refreshes.
    ''' </summary>
    Private Sub ReplayUI_MoveEvents(sender As Object, e As ReplayChannelEventArgs) Handles m_ReplayUI.ColumnState
        Try
            For Each clip As ChannelInfo In e.Channels
                m_Player.Session.Events.Move(clip, e.Index, e.Count, m_Player.Session.SortEvents)
            Next
            Me.UpdateEventList(True, Nothing)
        Catch ex As Exception
            Logger.Show(ex, "Replay_MoveEvents")
        End Try
    End Sub

    ''' <summary>
    ''' Moves each given clip one step within list e.Index, in the order supplied, then refreshes
    ''' once.
    ''' </summary>
    Private Sub ReplayUI_MoveUp(sender As Object, e As ReplayChannelEventArgs) Handles m_ReplayUI.SortChanged
        Try
            For Each clip As ChannelInfo In e.Channels
                m_Player.Session.Events.MoveUp(e.Index, clip)
            Next
            Me.UpdateEventList(True, Nothing)
        Catch ex As Exception
            Logger.Show(ex, "Replay_MoveUp")
        End Try
    End Sub

    Private Sub ReplayUI_MoveDown(sender As Object, e As ReplayChannelEventArgs) Handles m_ReplayUI.ColumnResized
        Try
            For Each clip As ChannelInfo In e.Channels
                m_Player.Session.Events.MoveDown(e.Index, clip)
            Next
            Me.UpdateEventList(True, Nothing)
        Catch ex As Exception
            Logger.Show(ex, "Replay_MoveDown")
        End Try
    End Sub

#End Region

    Private Sub ReplayUI_EventStop(ByVal sender As Object, ByVal e As EventArgs) Handles m_ReplayUI.ExportClicked
        Try
            m_Player.ActiveChannel.StopAll()
        Catch ex As Exception
            Logger.Show(ex, "Replay_EventStop")
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes whichever main-form monitors show this input, active, preview or both, then
    ''' redraws this input's own preview.
    ''' </summary>
    Private Sub ReplayUI_PositionUpdated(sender As Object, e As EventArgs) Handles m_ReplayUI.PositionChanged
        Try
            If Me Is AppState.Channels.Active Then AppHost.MainForm.UpdateActive()
            If Me Is AppState.Channels.Preview Then AppHost.MainForm.UpdatePreview()
            Me.DrawPreview()
        Catch ex As Exception
            Logger.Show(ex, "Replay_PositionUpdated")
        End Try
    End Sub

    Protected Function IsMainChannelSelected() As Boolean
        If MainChannel Is m_Player.ActiveChannel Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Tallies are published through ChangeDispatcher as dynamic input changes in the Replay group,
    ''' keyed by name.
    ''' </summary>
    Private Sub SetTally(name As String, value As Boolean)
        ChangeDispatcher.Dispatch(Me, New DynamicInputChange("Replay", name, value))
    End Sub

    ''' <summary>
    ''' Reads back as the base Title plus " - A", while a set goes to the base DisplayTitle, so the
    ''' value read is not the value written.
    ''' </summary>
    Public Overrides Property DisplayTitle As String
        Get
            Return MyBase.Title & " - A"
        End Get
        Set(value As String)
            MyBase.DisplayTitle = value
        End Set
    End Property

    Public Overrides Sub UpdateTitle()
        MyBase.UpdateTitle()
        If m_ReplayPreview IsNot Nothing Then m_ReplayPreview.UpdateTitle()
    End Sub

    ''' <summary>
    ''' Stores the stop time in ticks before the base class applies the range.
    ''' </summary>
    Public Overrides Sub SetRange(startMilliseconds As Long, stopMilliseconds As Long)
        m_EndOfBuffer = BrowserLauncher.ToTicks(stopMilliseconds)
        MyBase.SetRange(startMilliseconds, stopMilliseconds)
    End Sub

    ''' <summary>
    ''' Clears the single-instance slot first. It then saves the layout and disposes the control,
    ''' releases the mini control's tooltip, removes the host panel, removes the preview input while
    ''' the channel list is not closing, and disposes the form, renderer and display. Setting
    ''' m_ReplayController to Nothing detaches its WithEvents handler.
    ''' </summary>
    Private Sub DisposeUI()
        instance = Nothing

        If m_ReplayUI IsNot Nothing Then
            Me.SaveLayoutSuspended()
            m_ReplayUI.Disable()
            m_ReplayUI.Dispose()
            m_ReplayUI = Nothing
        End If

        If m_ReplayUIMini IsNot Nothing Then
            m_ReplayUIMini.ReleaseToolTip()
            m_ReplayUIMini = Nothing
        End If

        If m_Panel IsNot Nothing Then m_Panel.Remove()

        If m_ReplayPreview IsNot Nothing AndAlso AppState.Channels IsNot Nothing AndAlso Not AppState.Channels.IsClosing() Then
            Dim preview As ReplayPreviewInput = m_ReplayPreview
            AppState.Channels.RemoveInput(preview)
        End If

        If m_ReplayForm IsNot Nothing Then
            m_ReplayForm.Dispose()
            m_ReplayForm = Nothing
        End If

        If m_MultiViewRenderer IsNot Nothing Then
            m_MultiViewRenderer.Dispose()
            m_MultiViewRenderer = Nothing
        End If

        If m_ReplayScreen IsNot Nothing Then
            m_ReplayScreen.Dispose()
            m_ReplayScreen = Nothing
        End If

        m_ReplayController = Nothing
    End Sub

    ''' <summary>
    ''' On the UI thread it queues itself through ThreadHelper and returns, so the actual shutdown
    ''' runs on another thread and may finish after the caller returns. Handlers are removed and
    ''' pending channel updates applied before the audio sink is disposed, and video shaders are
    ''' saved before the recorder is disposed.
    ''' </summary>
    Private Sub DisposePlayer()
        If ThreadHelper.IsUiThread() Then
            ThreadHelper.Queue(New System.Threading.WaitCallback(Sub() Me.DisposePlayer()))
        Else
            Me.RemoveChannelHandlers()
            If m_Player IsNot Nothing Then m_Player.ApplyChannelUpdates()

            If m_AudioSink IsNot Nothing Then
                m_AudioSink.Dispose()
                m_AudioSink = Nothing
            End If

            If m_Player IsNot Nothing Then
                m_Player.SaveVideoShaders()
                m_Player.Dispose()
                m_Player = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' UI-thread half of disposal: detaches the channel handlers, then releases every UI object
    ''' through DisposeUI.
    ''' </summary>
    Protected Overrides Sub DisposeEndSTA()
        Me.RemoveChannelHandlers()
        Me.DisposeUI()
    End Sub

    ''' <summary>
    ''' Non-UI half of disposal: stops recording, then hands the recorder to DisposePlayer before
    ''' the base class finishes. The constructor also calls it after a failed CreatePlayer, so it
    ''' runs with whatever members exist at that point.
    ''' </summary>
    Protected Overrides Sub DisposeEnd()
        m_ReplayController = Nothing
        If Me Is instance Then instance = Nothing
        If m_Player IsNot Nothing Then m_Player.StopRecording2()
        Me.DisposePlayer()
        MyBase.DisposeEnd()
    End Sub

    ''' <summary>
    ''' Fills the configuration dialog from the session, and on OK writes everything back, saves,
    ''' and reapplies what changed. The audio source, master audio channels and bitrate are captured
    ''' before the dialog opens, because the session control can change them and the comparison
    ''' afterwards decides what must be rebuilt. Errors are shown to the user.
    ''' </summary>
    Private Sub ReplayUI_Configure(sender As Object, e As EventArgs) Handles m_ReplayUI.ChannelChanged
        Try
            Using frm As New ReplayConfigureForm()
                frm.PostRollCombo.Text = CStr(m_Player.Session.PostRoll)
                frm.PreRollCombo.Text = CStr(m_Player.Session.PreRoll)
                frm.MusicFileBox.Text = m_Player.Session.MusicFile
                frm.DoubleClickPlayCheck.Checked = m_Player.Session.DoubleClickPlay
                frm.LiveModeCheck.Checked = m_Player.Session.LiveMode
                frm.SlowMotionAudioCheck.Checked = m_Player.Session.SlowMotionAudio
                frm.SortEventsCheck.Checked = m_Player.Session.SortEvents
                frm.SourcePreviewsCheck.Checked = m_Player.Session.SourcePreviews
                frm.SourcePreviewsCheck.Visible = m_Player.Session.SourcePreviewsAvailable
                frm.ContinuePlaybackCheck.Checked = m_Player.Session.ContinuePlayback
                frm.PlayEventsOutputCheck.Checked = m_Player.Session.PlayEventsOutput
                m_Player.Session.FillIdDigits(frm.IdDigitsCombo)

                Dim tags As New System.Text.StringBuilder()
                If m_Player.Session.Tags IsNot Nothing Then
                    For Each tag As String In m_Player.Session.Tags
                        tags.AppendLine(tag)
                    Next
                End If
                frm.TagsBox.Text = tags.ToString()

                ' Sizes are scaled through ListViewStyler. Each label is three row heights wide,
                ' and its name box sits one margin to the right at the same top.
                Dim rowHeight As Integer = ListViewStyler.ScaleHeight(20)
                Dim margin As Integer = ListViewStyler.Scale(4)
                Dim top As Integer = margin
                Dim lbl As Label
                Dim txt As TextBox

                ' Twenty rows, one per event name. Each text box's Tag holds its index, so the OK
                ' path can write names back whatever the order of the panel's controls.
                For i As Integer = 0 To 19
                    lbl = New Label()
                    lbl.AutoSize = False
                    lbl.Width = rowHeight * 3
                    lbl.Height = rowHeight
                    lbl.Font = New Font(lbl.Font, FontStyle.Bold)
                    lbl.Text = CStr(i + 1)
                    lbl.Left = margin
                    lbl.Top = top
                    lbl.Tag = i
                    frm.EventNamesPanel.Controls.Add(lbl)

                    txt = New TextBox()
                    txt.Left = lbl.Left + lbl.Width + margin
                    txt.Top = top
                    txt.Height = rowHeight
                    txt.Width = ListViewStyler.Scale(250)
                    txt.Tag = i
                    txt.Text = m_Player.Session.Events(i)
                    frm.EventNamesPanel.Controls.Add(txt)

                    top += rowHeight + margin
                Next

                Dim audioSource As Integer = CInt(m_Player.Session.AudioSource)
                Dim masterChannels As ReplayMasterAudioChannels = m_Player.Session.MasterAudioChannels
                Dim bitrate As Integer = m_Player.Session.Format.Bitrate

                Using config As New ReplayConfigControl()
                    frm._controller = config
                    ' Gives the session control a way to wipe all recorded data through DeleteAll.
                    config._deleteCallback = New System.Threading.ThreadStart(AddressOf DeleteAll)
                    config.LoadSession(m_Player.Session, m_Player.IsRecording)
                    config.Parent = frm.SessionTab

                    If frm.ShowDialog() = DialogResult.OK Then
                        Dim tagList As New List(Of String)
                        ' Tags are one per line and blank lines are dropped, so the text a, empty
                        ' line, b stores two tags.
                        Using reader As New System.IO.StringReader(frm.TagsBox.Text)
                            Dim line As String
                            Do
                                line = reader.ReadLine()
                                If line Is Nothing Then Exit Do
                                If Not String.IsNullOrEmpty(line) Then tagList.Add(line)
                            Loop
                        End Using
                        m_Player.Session.Tags = tagList.ToArray()

                        For Each ctl As Control In frm.EventNamesPanel.Controls
                            If TypeOf ctl Is TextBox Then
                                Dim tb As TextBox = DirectCast(ctl, TextBox)
                                Dim index As Integer = CInt(tb.Tag)
                                m_Player.Session.Events(index) = tb.Text
                            End If
                        Next

                        ' A non-numeric pre-roll or post-roll stores 0, because TryParse writes 0
                        ' to its output when parsing fails.
                        Integer.TryParse(frm.PreRollCombo.Text, m_Player.Session.PreRoll)
                        Integer.TryParse(frm.PostRollCombo.Text, m_Player.Session.PostRoll)
                        m_Player.Session.DoubleClickPlay = frm.DoubleClickPlayCheck.Checked
                        m_Player.Session.LiveMode = frm.LiveModeCheck.Checked
                        m_Player.Session.SlowMotionAudio = frm.SlowMotionAudioCheck.Checked
                        m_Player.Session.SortEvents = frm.SortEventsCheck.Checked
                        m_Player.Session.SourcePreviews = frm.SourcePreviewsCheck.Checked
                        m_Player.Session.ContinuePlayback = frm.ContinuePlaybackCheck.Checked
                        m_Player.Session.IdDigits = m_Player.Session.GetIdDigits(frm.IdDigitsCombo)
                        m_Player.Session.PlayEventsOutput = frm.PlayEventsOutputCheck.Checked
                        m_Player.Session.Save()

                        ' A changed audio source flushes the channels, whether or not recording is
                        ' running.
                        If audioSource <> CInt(m_Player.Session.AudioSource) Then m_Player.FlushChannels()

                        Dim bitrateChanged As Boolean = False
                        If bitrate <> m_Player.Session.Format.Bitrate Then bitrateChanged = True

                        ' Sources and audio are reapplied only while not recording. A bitrate
                        ' change forces sources to be set again even if already active, and a
                        ' change of master audio channels rebuilds the sink.
                        If Not m_Player.IsRecording Then
                            Me.ConfigureSources(True, bitrateChanged)
                            If masterChannels <> m_Player.Session.MasterAudioChannels Then Me.ConfigureAudio()
                        End If

                        ' Channel buffers are cleared, trimmed and committed after any accepted
                        ' configuration, recording or not, and the outputs are refreshed.
                        m_Player.ClearChannelBuffers()
                        m_Player.TrimChannels()
                        m_Player.CommitChannels()
                        Me.RefreshAll()

                        ' The music file is applied only if the path exists; an empty or missing
                        ' path leaves SetMusicFile uncalled.
                        If System.IO.File.Exists(frm.MusicFileBox.Text) Then m_Player.SetMusicFile(frm.MusicFileBox.Text)
                        Me.UpdateEventList(True, Nothing)
                    End If
                End Using
            End Using
        Catch ex As Exception
            Logger.Show(ex, "Replay_Configure")
        End Try
    End Sub

    ''' <summary>
    ''' Stops recording and clears the control's record flag, applies pending updates, then rotates
    ''' the file cleaner and resets the channels. SyncChannels sits in Finally, so channels
    ''' resynchronize even if the reset fails. Any error is shown to the user.
    ''' </summary>
    Private Sub DeleteAll()
        Try
            m_Player.StopRecording2()
            m_ReplayUI.IsOutput = False
            m_Player.ApplyChannelUpdates()
            Try
                m_Player.RotateFileCleaner()
                m_Player.ResetChannels()
            Finally
                m_Player.SyncChannels()
            End Try
            m_Player.StopChannels()
            Me.UpdateEventList(False, Nothing)
        Catch ex As Exception
            Logger.Show(ex, "Replay_DeleteAll")
        End Try
    End Sub

    Private Sub ReplayUI_Seek(sender As Object, e As ReplayChannelEventArgs) Handles m_ReplayUI.ApplyRequested
        Try
            ' Divides the event's Duration by 10,000 before seeking, so a Duration of 20,000,000
            ' seeks to offset 2,000. Errors are only logged.
            m_Player.ActiveChannel.SeekToOffset(CLng(e.Duration / 10000.0))
        Catch ex As Exception
            Logger.Log("Replay.PositionChangedError", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the preview input into preview unless it is already there, and refreshes outputs
    ''' either way.
    ''' </summary>
    Private Sub ReplayUI_SelectPreviewB(sender As Object, e As EventArgs) Handles m_ReplayUI.PreviewBClicked
        Try
            If m_ReplayPreview IsNot Nothing Then
                If m_ReplayPreview IsNot AppState.Channels.Preview Then AppState.Channels.SetPreview(m_ReplayPreview)
                Me.RefreshAll()
            End If
        Catch ex As Exception
            Logger.Log("Replay.SelectPreviewBError", ex.ToString)
        End Try
    End Sub

    Private Sub ReplayUI_SelectPreviewA(sender As Object, e As EventArgs) Handles m_ReplayUI.ItemClicked
        Try
            If Me IsNot AppState.Channels.Preview Then AppState.Channels.SetPreview(Me)
        Catch ex As Exception
            Logger.Log("Replay.SelectPreviewAError", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Common refresh after changes to sources, angles or live mode. It reinitializes channels,
    ''' flags the texture changed, rebuilds event-name menus and passes the current outputs to the
    ''' multi-view.
    ''' </summary>
    Private Sub RefreshAll()
        If m_Player IsNot Nothing Then m_Player.ReinitializeChannels()
        SetTextureChanged()
        Me.UpdateEventNames()
        Me.UpdateMultiViewOutputs()
    End Sub

    Private Sub UpdateMultiViewOutputs()
        If m_Player IsNot Nothing Then m_MultiViewRenderer.SetOutputs(m_Player.ChannelOutputs)
    End Sub

    ''' <summary>
    ''' Posts itself to the main form's thread when needed, then refreshes shortcuts and rebuilds
    ''' the control's button menus from the session's event-list names.
    ''' </summary>
    Private Sub UpdateEventNames()
        If AppHost.MainForm.InvokeRequired Then
            AppHost.MainForm.BeginInvoke(New NotifyCallback(Sub() Me.UpdateEventNames()))
        Else
            AppState.Channels.RefreshShortcuts()
            m_ReplayUI.BuildButtonMenus(m_Player.Session.Events.Names)
        End If
    End Sub

    ''' <summary>
    ''' Returns the angle of the channel named by channelType through GetChannel, which ignores AB
    ''' mode. It returns 0 when there is no player or channel.
    ''' </summary>
    Public Function GetChannelCameraIndex(channelType As ReplayChannelType) As Integer
        If m_Player IsNot Nothing Then
            Dim ch As ReplayChannel = Me.GetChannel(channelType)
            If ch IsNot Nothing Then Return ch.Angle
        End If
        Return 0
    End Function

    ''' <summary>
    ''' User clicked the recording toggle button
    ''' </summary>
    Private Sub ReplayUI_RecordingToggled(ByVal sender As Object, ByVal e As EventArgs) Handles m_ReplayUI.RecordingToggled
        ' Acts only when the control's requested state, IsOutput, differs from the recorder's. If
        ' starting or stopping throws, UpdateRecordingState resets buttons and tally to the
        ' recorder's actual state before the error is shown.
        Try
            If m_Player.IsRecording <> m_ReplayUI.IsOutput Then
                If m_ReplayUI.IsOutput Then
                    Me.StartRecording()
                Else
                    Me.StopRecording()
                End If
                m_ReplayUIMini.IsRecording = m_ReplayUI.IsOutput
            End If
        Catch ex As Exception
            Me.UpdateRecordingState()
            Logger.Show(ex, "Replay_RecordingStartStop")
        End Try
    End Sub

    Private Sub ReplayUI_CamerasSelected(ByVal sender As Object, ByVal e As EventArgs) Handles m_ReplayUI.CamerasSelected
        'Tell the replay channels which angles to show from the UI
        Try
            If m_Player IsNot Nothing Then
                ' The control's indexer positions 0 and 1 hold the angles chosen for the first and
                ' second channel.
                If m_Player.FirstChannel IsNot Nothing Then m_Player.FirstChannel.SetAngle(m_ReplayUI(0), True, True)
                If m_Player.SecondChannel IsNot Nothing Then m_Player.SecondChannel.SetAngle(m_ReplayUI(1), True, True)
            End If

            Me.RefreshAll()
        Catch ex As Exception
            Logger.Log("Replay_SelectedAngleChanged", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' User clicked the ReplayLive button.
    ''' </summary>
    Private Sub ReplayUI_LiveChanged(ByVal sender As Object, ByVal e As EventArgs) Handles m_ReplayUI.LiveToggled
        Me.ApplyLive()
    End Sub

    ''' <summary>
    ''' IsLocked2 mirrors the active channel's Playing state through Channel_EventRaised. When it is
    ''' set, PlayNormal is called; otherwise Play is called.
    ''' </summary>
    Private Sub ReplayUI_PlayPause(sender As Object, e As EventArgs) Handles m_ReplayUI.PlayPauseClicked
        If m_ReplayUI.IsLocked2 Then
            m_Player.ActiveChannel.PlayNormal()
        Else
            m_Player.ActiveChannel.Play()
        End If
    End Sub

    Private Sub ReplayUI_MarkIn(sender As Object, e As EventArgs) Handles m_ReplayUI.PlaybackStopped
        Me.MarkIn(m_ReplayUI.IsMuted)
    End Sub

    ''' <summary>
    ''' Creates a clip at the current channel's selected list and angle, adds it without playing,
    ''' and turns on the control's AutoPlay.
    ''' </summary>
    Public Sub MarkIn(live As Boolean)
        Dim ch As ReplayChannel = Me.GetActiveChannel(ReplayChannelType.Current)
        If ch IsNot Nothing Then
            Dim clip As ChannelInfo = ch.CreateClipAt(ch.SelectedIndex, live, ch.Angle)
            Me.AddClip(live, ch, clip, False)
            m_ReplayUI.AutoPlay = True
        End If
    End Sub

    ''' <summary>
    ''' In AB mode every request resolves to the player's active channel. In other modes A and B
    ''' name the first and second channel, and Current means the active one.
    ''' </summary>
    Protected Function GetActiveChannel(channelType As ReplayChannelType) As ReplayChannel
        If m_Player.ChannelMode = ReplayChannelMode.AB Then Return m_Player.ActiveChannel
        If channelType = ReplayChannelType.A Then Return m_Player.FirstChannel
        If channelType = ReplayChannelType.B Then Return m_Player.SecondChannel
        Return m_Player.ActiveChannel
    End Function

    ''' <summary>
    ''' Like GetActiveChannel but ignores AB mode, so A and B always mean the first and second
    ''' channel. WriteStateXML relies on this to report both channels separately.
    ''' </summary>
    Protected Function GetChannel(channelType As ReplayChannelType) As ReplayChannel
        If channelType = ReplayChannelType.A Then Return m_Player.FirstChannel
        If channelType = ReplayChannelType.B Then Return m_Player.SecondChannel
        Return m_Player.ActiveChannel
    End Function

    ''' <summary>
    ''' Maps a channel type to the input that shows it. B, or Current while in B mode, is the
    ''' preview input, which may be Nothing. Anything else is this input. The result is Nothing
    ''' without a player.
    ''' </summary>
    Private Function GetInputForType(channelType As ReplayChannelType) As VideoInput
        If m_Player IsNot Nothing Then
            If channelType = ReplayChannelType.B Then Return m_ReplayPreview
            If channelType = ReplayChannelType.Current AndAlso m_Player.ChannelMode = ReplayChannelMode.B Then Return m_ReplayPreview
            Return Me
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' The second channel belongs to the preview input; any other channel belongs to this input.
    ''' </summary>
    Private Function GetInputForChannel(ch As ReplayChannel) As VideoInput
        If m_Player IsNot Nothing AndAlso ch Is m_Player.SecondChannel Then Return m_ReplayPreview
        Return Me
    End Function

    ''' <summary>
    ''' Finishes the pending clip on the current channel. If there was one, it is added and played,
    ''' with IsPendingAtEnd as the live flag, and AutoPlay is turned off.
    ''' </summary>
    Public Sub MarkOut()
        Dim ch As ReplayChannel = Me.GetActiveChannel(ReplayChannelType.Current)
        If ch IsNot Nothing Then
            Dim clip As ChannelInfo = ch.FinishPendingClip()
            If clip IsNot Nothing Then
                Me.AddClip(ch.IsPendingAtEnd, ch, clip, True)
                m_ReplayUI.AutoPlay = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Drops the active channel's pending clip and refreshes the list without a full rebuild.
    ''' </summary>
    Public Sub CancelMark()
        m_Player.ActiveChannel.CancelPendingClip()
        Me.UpdateEventList(False, Nothing)
        m_ReplayUI.AutoPlay = False
    End Sub

    Private Sub ReplayUI_MarkCancel(sender As Object, e As EventArgs) Handles m_ReplayUI.ListChanged
        Try
            Me.CancelMark()
        Catch ex As Exception
            Logger.Show(ex, "Replay_MarkCancel")
        End Try
    End Sub

    Private Sub ReplayUI_MarkOut(sender As Object, e As EventArgs) Handles m_ReplayUI.MarkOutClicked
        Try
            Me.MarkOut()
        Catch ex As Exception
            Logger.Show(ex, "Replay_MarkOut")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a clip with CreateClipOffset from time on the active channel's selected list and
    ''' angle, and adds it with play requested.
    ''' </summary>
    Public Sub MarkAtTime(time As Long, live As Boolean)
        Dim ch As ReplayChannel = m_Player.ActiveChannel
        If ch IsNot Nothing Then
            Dim clip As ChannelInfo = ch.CreateClipOffset(ch.SelectedIndex, live, time, ch.Angle)
            Me.AddClip(live, ch, clip, True)
        End If
    End Sub

    ''' <summary>
    ''' Play is suppressed when marking live on a busy channel. The list is updated with the new
    ''' clip before the channel receives it as its only clip.
    ''' </summary>
    Private Sub AddClip(live As Boolean, ch As ReplayChannel, clip As ChannelInfo, play As Boolean)
        If clip IsNot Nothing Then
            If live And ch.IsBusy Then
                If play Then play = False
            End If
            Me.UpdateEventList(False, New ChannelInfo() {clip})
            ch.SetClips(New ChannelInfo() {clip}, play, False)
        End If
    End Sub

    ''' <summary>
    ''' The event's Delay is passed as the mark time, and the control's live flag decides live or
    ''' recorded.
    ''' </summary>
    Private Sub ReplayUI_MarkAt(sender As Object, e As ReplayChannelEventArgs) Handles m_ReplayUI.MarkClicked
        Try
            Me.MarkAtTime(e.Delay, m_ReplayUI.IsMuted)
        Catch ex As Exception
            Logger.Show(ex, "Replay_Mark")
        End Try
    End Sub

    ''' <summary>
    ''' When the control's selected list is already the channel's list, the channel's selected clips
    ''' are passed on. Otherwise the channel switches to the control's list, and the list refreshes
    ''' without a clip selection.
    ''' </summary>
    Private Sub ReplayUI_SelectionChanged(sender As Object, e As EventArgs) Handles m_ReplayUI.CloseRequested
        Dim ch As ReplayChannel = Me.GetActiveChannel(ReplayChannelType.Current)
        If ch IsNot Nothing Then
            Dim clips As ChannelInfo() = Nothing
            If ch.SelectedIndex = m_ReplayUI.SelectedChannelIndex Then
                clips = ch.SelectedClips
            Else
                ch.SelectIndex(m_ReplayUI.SelectedChannelIndex)
            End If
            Me.UpdateEventList(False, clips)
        End If
    End Sub

    ''' <summary>
    ''' Posts itself to the main form's thread with its arguments captured. The refresh flag and
    ''' clips go to RefreshList together with the category filter text. Errors are logged rather
    ''' than shown.
    ''' </summary>
    Private Sub UpdateEventList(refresh As Boolean, clips As ChannelInfo())
        If AppHost.MainForm.InvokeRequired Then
            AppHost.MainForm.BeginInvoke(New NotifyCallback(Sub() Me.UpdateEventList(refresh, clips)))
        Else
            Try
                Dim ch As ReplayChannel = Me.GetActiveChannel(ReplayChannelType.Current)
                If ch IsNot Nothing Then
                    m_Player.RefreshList(ch.SelectedIndex, m_ReplayUI, clips, refresh, m_ReplayUI.CategoryCombo.Text)
                    m_ReplayUI.ShowUpdating(False)
                End If
            Catch ex As Exception
                Logger.Log("Replay_UpdateList", ex.ToString)
            End Try
        End If
    End Sub

    Private Sub ReplayUI_Export(sender As Object, e As EventArgs) Handles m_ReplayUI.ItemRemoved
        Me.ShowExport()
    End Sub

    ''' <summary>
    ''' Opens a modeless export window on the shared exporter with the control's selected events and
    ''' all of its events.
    ''' </summary>
    Private Sub ShowExport()
        Try
            Dim frm As New ReplayExportForm()
            frm.Exporter = m_Exporter
            frm.SelectedEvents = m_ReplayUI.GetEvents(False)
            frm.AllEvents = m_ReplayUI.GetEvents(True)
            frm.Show()
        Catch ex As Exception
            Logger.Show(ex, "Replay_Export")
        End Try
    End Sub

    ''' <summary>
    ''' Exports only the last event of the channel's selected list. The format is the one whose Name
    ''' matches the exporter's FormatName among the formats for the session's file format; otherwise
    ''' the first is used. An empty fileName uses the exporter's default, and an empty list exports
    ''' nothing.
    ''' </summary>
    Private Sub ExportLastEvent(channelType As ReplayChannelType, fileName As String)
        Dim ch As ReplayChannel = Me.GetActiveChannel(channelType)
        If ch IsNot Nothing Then
            If String.IsNullOrEmpty(fileName) Then fileName = m_Exporter.DefaultFileName

            Dim clips As ChannelInfo()
            Dim exportFormat As ExportFormat
            Dim formats As ExportFormat() = ExportFormats.GetFormats(m_Player.Session.Format.FileFormat)
            exportFormat = formats(0)
            For Each f As ExportFormat In formats
                If f.Name = m_Exporter.FormatName Then
                    exportFormat = f
                    Exit For
                End If
            Next

            clips = m_Player.Session.Events.GetAll(ch.SelectedIndex)
            If clips IsNot Nothing AndAlso clips.Length > 0 Then
                m_Exporter.Export(New ChannelInfo() {clips(clips.Length - 1)}, False, fileName, "", exportFormat)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Passes each clip from the event to the current channel's ReplaceClip, then rebuilds the
    ''' list.
    ''' </summary>
    Private Sub ReplayUI_RemoveEvents(sender As Object, e As ReplayChannelEventArgs) Handles m_ReplayUI.ExportRequested
        Dim ch As ReplayChannel
        Try
            ch = Me.GetActiveChannel(ReplayChannelType.Current)
            If ch IsNot Nothing Then
                For Each clip As ChannelInfo In e.Channels
                    ch.ReplaceClip(clip)
                Next
                Me.UpdateEventList(True, Nothing)
            End If
        Catch ex As Exception
            Logger.Show(ex, "Replay_RemoveEvent")
        End Try
    End Sub

    ''' <summary>
    ''' Without explicit clips, the control's IsPinned flag chooses between all events and the
    ''' current selection. IsVisible, IsEnabled and IsAll map to output, music and all cameras.
    ''' </summary>
    Private Sub ReplayUI_Play(sender As Object, e As ReplayChannelEventArgs) Handles m_ReplayUI.ColumnNumber
        Try
            If e.Channels Is Nothing Then
                Me.PlayLastEvents(ReplayChannelType.Current, e.IsPinned, e.IsVisible, e.IsEnabled, e.IsAll)
            Else
                Me.PlayEvents(ReplayChannelType.Current, e.Channels, e.IsVisible, e.IsEnabled, e.IsAll)
            End If
        Catch ex As Exception
            Logger.Show(ex, "Replay_Play")
        End Try
    End Sub

    ''' <summary>
    ''' Output is turned off when the target input is already on air, so its events just play there.
    ''' With output on, the clips are queued and the session's in transition is played to the input
    ''' over InDuration. Otherwise the channel plays them at normal speed.
    ''' </summary>
    Public Sub PlayEvents(channelType As ReplayChannelType, clips As ChannelInfo(), toOutput As Boolean, music As Boolean, allCameras As Boolean)
        Dim input As VideoInput = Me.GetInputForType(channelType)
        If input IsNot Nothing Then
            If AppState.Channels.Active Is input Then toOutput = False
            If clips IsNot Nothing AndAlso clips.Length > 0 Then
                clips = Me.ExpandCameras(clips, allCameras)
                Me.QueueClips(channelType, clips, toOutput, music)
                If toOutput Then
                    Dim effect As String = m_Player.Session.InTransition
                    Me.PlayTransition(input, effect, m_Player.Session.InDuration, False)
                Else
                    Dim ch As ReplayChannel = Me.GetActiveChannel(channelType)
                    If ch IsNot Nothing Then ch.PlayNormal()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' With all set, takes every event of the channel's selected list; otherwise it takes the
    ''' channel's current selection. Nothing plays when that is empty.
    ''' </summary>
    Public Sub PlayLastEvents(channelType As ReplayChannelType, all As Boolean, toOutput As Boolean, music As Boolean, allCameras As Boolean)
        Dim ch As ReplayChannel = Me.GetActiveChannel(channelType)
        If ch IsNot Nothing Then
            Dim clips As ChannelInfo() = Nothing
            If all Then
                clips = m_Player.Session.Events.GetAll(ch.SelectedIndex)
            ElseIf ch.SelectedClips IsNot Nothing Then
                clips = ch.SelectedClips
            End If
            If clips IsNot Nothing AndAlso clips.Length > 0 Then Me.PlayEvents(channelType, clips, toOutput, music, allCameras)
        End If
    End Sub

    ''' <summary>
    ''' Turns each clip into one playback item per camera, copying list index, in and out points and
    ''' speed, and keeping the clip as Source. VB gives And precedence over Or, so a camera is used
    ''' when the clip enables it, or when allCameras is set and the camera is below SlotCount. For
    ''' example, Cameras on, off, on gives 0 and 2; with allCameras and SlotCount 2 it gives 0, 1
    ''' and 2.
    ''' </summary>
    Private Function ExpandCameras(clips As ChannelInfo(), allCameras As Boolean) As ChannelInfo()
        Dim result As New List(Of ChannelInfo)
        For Each clip As ChannelInfo In clips
            For i As Integer = 0 To clip.Cameras.Length - 1
                If clip.Cameras(i) Or allCameras And i < m_Player.SlotCount Then
                    Dim item As New ChannelInfo()
                    item.ListIndex = clip.ListIndex
                    item.Camera = i
                    item.InPoint = clip.InPoint
                    item.OutPoint = clip.OutPoint
                    item.Speed = clip.Speed
                    item.Source = clip
                    result.Add(item)
                End If
            Next
        Next
        Return result.ToArray()
    End Function

    ''' <summary>
    ''' Hands the items to the channel's active renderer together with the channel's current angle
    ''' and speed.
    ''' </summary>
    Private Sub QueueClips(channelType As ReplayChannelType, clips As ChannelInfo(), toOutput As Boolean, music As Boolean)
        If clips IsNot Nothing AndAlso clips.Length > 0 Then
            Dim ch As ReplayChannel = Me.GetActiveChannel(channelType)
            If ch IsNot Nothing Then ch.ActiveRenderer.PlayClips(clips, toOutput, music, ch.Angle, CSng(ch.Speed))
        End If
    End Sub

    Public Sub PlaySelectedEvents(channelType As ReplayChannelType, toOutput As Boolean)
        Me.PlayLastEvents(channelType, False, toOutput, m_Player.Session.MusicEnabled, False)
    End Sub

    Public Sub PlayAllEventsOnChannel(channelType As ReplayChannelType, toOutput As Boolean)
        Me.PlayLastEvents(channelType, True, toOutput, m_Player.Session.MusicEnabled, False)
    End Sub

    Public Function ExecuteShortcut(fn As ShortcutFunction, sc As Shortcut) As Boolean
        Return Me.ExecuteShortcutAction(fn, sc.Value, sc.ReplayChannel)
    End Function

    ''' <summary>
    ''' Central dispatcher for shortcut functions. value carries the parameter text and channelType
    ''' the channel to target. It returns False only for functions it does not handle. Invalid
    ''' values either do nothing or throw a specific error. Several cases ignore channelType and
    ''' always use the current channel.
    ''' </summary>
    Public Function ExecuteShortcutAction(fn As ShortcutFunction, value As String, channelType As ReplayChannelType) As Boolean
        Select Case fn
            Case ShortcutFunction.ReplayStartRecording
                Me.StartRecording()

            Case ShortcutFunction.ReplayStopRecording
                Me.StopRecording()

            Case ShortcutFunction.ReplayStartStopRecording
                If m_Player.IsRecording Then
                    Me.StopRecording()
                Else
                    Me.StartRecording()
                End If

            ' Plain mark-in uses the control's live mode. The Recorded variant forces recorded,
            ' and the Live variant forces live but does nothing while not recording, still
            ' reporting the shortcut as handled.
            Case ShortcutFunction.ReplayMarkIn, ShortcutFunction.ReplayMarkInRecorded, ShortcutFunction.ReplayMarkInLive
                Dim live As Boolean = m_ReplayUI.IsMuted
                If fn = ShortcutFunction.ReplayMarkInRecorded Then
                    live = False
                ElseIf fn = ShortcutFunction.ReplayMarkInLive Then
                    If Not m_Player.IsRecording Then Return True
                    live = True
                End If
                Me.MarkIn(live)

            Case ShortcutFunction.ReplayMarkOut
                Me.MarkOut()

            Case ShortcutFunction.ReplayMarkCancel
                Me.CancelMark()

            Case ShortcutFunction.ReplayMarkInOut, ShortcutFunction.ReplayMarkInOutLive, ShortcutFunction.ReplayMarkInOutRecorded
                Dim seconds As Long = 0
                ' value is a duration in seconds from 1 to 600, multiplied by 10,000,000 for
                ' MarkAtTime, so 5 becomes 50,000,000. A non-number or an out-of-range value
                ' throws. The live and recorded variants behave as they do for mark-in.
                If Long.TryParse(value, seconds) Then
                    If seconds >= 1 And seconds <= 600 Then
                        Dim markLive As Boolean = m_ReplayUI.IsMuted
                        If fn = ShortcutFunction.ReplayMarkInOutRecorded Then
                            markLive = False
                        ElseIf fn = ShortcutFunction.ReplayMarkInOutLive Then
                            If Not m_Player.IsRecording Then Return True
                            markLive = True
                        End If
                        Me.MarkAtTime(seconds * 10000000L, markLive)
                    Else
                        Throw New VMIXException(VMIXError.REPLAY_MARK_VALUE_INVALID, "ReplayMarkInOut", Nothing)
                    End If
                Else
                    Throw New VMIXException(VMIXError.REPLAY_MARK_VALUE_INVALID, "ReplayMarkInOut", Nothing)
                End If

            Case ShortcutFunction.ReplaySelectChannelAB, ShortcutFunction.ReplaySelectChannelA, ShortcutFunction.ReplaySelectChannelB
                Dim mode As ReplayChannelMode = ReplayChannelMode.AB
                If fn = ShortcutFunction.ReplaySelectChannelA Then
                    mode = ReplayChannelMode.A
                ElseIf fn = ShortcutFunction.ReplaySelectChannelB Then
                    mode = ReplayChannelMode.B
                End If
                Me.SetChannelMode(mode)

            Case ShortcutFunction.ReplaySwapChannels
                Me.SwapReplayChannels()

            ' Live mode can only be entered while recording; the toggle below has no such check.
            Case ShortcutFunction.ReplayLive
                If m_Player.IsRecording Then Me.SetLive(True)

            Case ShortcutFunction.ReplayRecorded
                Me.SetLive(False)

            Case ShortcutFunction.ReplayLiveToggle
                Me.SetLive(Not m_ReplayUI.IsMuted)

            Case ShortcutFunction.ReplayACamera1, ShortcutFunction.ReplayACamera2, ShortcutFunction.ReplayACamera3, ShortcutFunction.ReplayACamera4,
                 ShortcutFunction.ReplayACamera5, ShortcutFunction.ReplayACamera6, ShortcutFunction.ReplayACamera7, ShortcutFunction.ReplayACamera8
                ' The angle is the function's numeric value minus a fixed base, so these members
                ' must keep their numeric values for the intended angle to be chosen. The B,
                ' current-camera, event-list and camera-toggle cases below use the same scheme,
                ' each with its own base.
                Dim camA As Integer = CInt(fn) - 600400
                m_Player.FirstChannel.SetAngle(camA, True, True)

            Case ShortcutFunction.ReplayBCamera1, ShortcutFunction.ReplayBCamera2, ShortcutFunction.ReplayBCamera3, ShortcutFunction.ReplayBCamera4,
                 ShortcutFunction.ReplayBCamera5, ShortcutFunction.ReplayBCamera6, ShortcutFunction.ReplayBCamera7, ShortcutFunction.ReplayBCamera8
                Dim camB As Integer = CInt(fn) - 600420
                m_Player.SecondChannel.SetAngle(camB, True, True)

            Case ShortcutFunction.ReplayCamera1, ShortcutFunction.ReplayCamera2, ShortcutFunction.ReplayCamera3, ShortcutFunction.ReplayCamera4,
                 ShortcutFunction.ReplayCamera5, ShortcutFunction.ReplayCamera6, ShortcutFunction.ReplayCamera7, ShortcutFunction.ReplayCamera8
                Dim camCurrent As Integer = CInt(fn) - 600450
                m_Player.ActiveChannel.SetAngle(camCurrent, True, True)

            Case ShortcutFunction.ReplaySelectEvents1, ShortcutFunction.ReplaySelectEvents2, ShortcutFunction.ReplaySelectEvents3, ShortcutFunction.ReplaySelectEvents4,
                 ShortcutFunction.ReplaySelectEvents5, ShortcutFunction.ReplaySelectEvents6, ShortcutFunction.ReplaySelectEvents7, ShortcutFunction.ReplaySelectEvents8,
                 ShortcutFunction.ReplaySelectEvents9, ShortcutFunction.ReplaySelectEvents10, ShortcutFunction.ReplaySelectEvents11, ShortcutFunction.ReplaySelectEvents12,
                 ShortcutFunction.ReplaySelectEvents13, ShortcutFunction.ReplaySelectEvents14, ShortcutFunction.ReplaySelectEvents15, ShortcutFunction.ReplaySelectEvents16,
                 ShortcutFunction.ReplaySelectEvents17, ShortcutFunction.ReplaySelectEvents18, ShortcutFunction.ReplaySelectEvents19, ShortcutFunction.ReplaySelectEvents20
                Dim listIndex As Integer = CInt(fn) - 600700
                Dim ch As ReplayChannel = Me.GetActiveChannel(channelType)
                If ch IsNot Nothing Then
                    ' The control's selection moves too, but only when the channel is the current
                    ' one.
                    ch.SelectIndex(listIndex)
                    If Me.IsCurrentChannel(ch) Then m_ReplayUI.SelectIndex(listIndex, True)
                End If

            Case ShortcutFunction.ReplayPlayEvent, ShortcutFunction.ReplayPlayEventToOutput
                Dim ch As ReplayChannel = Me.GetActiveChannel(channelType)
                If ch IsNot Nothing Then
                    ' value counts back from the newest event: with five events, 0 plays the fifth
                    ' and 2 plays the third. An offset equal to or beyond the count throws
                    ' event-not-found, a negative one throws, and text that does not parse acts as
                    ' 0.
                    Dim offset As Integer = 0
                    Integer.TryParse(value, offset)
                    If offset >= 0 Then
                        Dim listIndex As Integer = ch.SelectedIndex
                        Dim count As Integer = m_Player.Session.Events.Count(listIndex)
                        If count > offset Then
                            offset = count - 1 - offset
                            Me.PlayEvent(fn, channelType, m_Player.Session.Events.EventAt(listIndex, offset))
                        Else
                            Throw New VMIXException(VMIXError.REPLAY_EVENT_NOT_FOUND, "ReplayPlayEvent", Nothing)
                        End If
                    Else
                        Throw New VMIXException(VMIXError.REPLAY_SHORTCUT_VALUE_NOT_NEGATIVE, "ReplayPlayEvent", Nothing)
                    End If
                End If

            Case ShortcutFunction.ReplayPlayAllEvents, ShortcutFunction.ReplayPlayAllEventsToOutput
                If fn = ShortcutFunction.ReplayPlayAllEvents Then
                    Me.PlayAllEventsOnChannel(channelType, False)
                Else
                    Me.PlayAllEventsOnChannel(channelType, True)
                End If

            Case ShortcutFunction.ReplayPlayEventsByID, ShortcutFunction.ReplayPlayEventsByIDToOutput
                Dim toOutput As Boolean = False
                If fn = ShortcutFunction.ReplayPlayEventsByIDToOutput Then toOutput = True
                Me.PlayEventsById(channelType, value, toOutput)

            Case ShortcutFunction.ReplayPlayLastEvent, ShortcutFunction.ReplayPlayLastEventToOutput
                Dim ch As ReplayChannel = Me.GetActiveChannel(channelType)
                If ch IsNot Nothing Then
                    Dim last As ChannelInfo = Me.GetLastEvent(ch.SelectedIndex)
                    If last IsNot Nothing Then Me.PlayEvent(fn, channelType, last)
                End If

            Case ShortcutFunction.ReplayPlaySelectedEvent, ShortcutFunction.ReplayPlaySelectedEventToOutput
                Dim toOutput As Boolean = fn = ShortcutFunction.ReplayPlaySelectedEventToOutput
                Me.PlaySelectedEvents(channelType, toOutput)

            Case ShortcutFunction.ReplayToggleLastEventCamera1, ShortcutFunction.ReplayToggleLastEventCamera2, ShortcutFunction.ReplayToggleLastEventCamera3, ShortcutFunction.ReplayToggleLastEventCamera4,
                 ShortcutFunction.ReplayToggleLastEventCamera5, ShortcutFunction.ReplayToggleLastEventCamera6, ShortcutFunction.ReplayToggleLastEventCamera7, ShortcutFunction.ReplayToggleLastEventCamera8
                ' Always uses the current channel. On an empty list the last event is Nothing and
                ' is passed to ToggleCamera as is.
                Dim ch As ReplayChannel = Me.GetActiveChannel(ReplayChannelType.Current)
                If ch IsNot Nothing Then
                    Dim cam As Integer = CInt(fn) - 700400
                    Dim last As ChannelInfo = Me.GetLastEvent(ch.SelectedIndex)
                    m_ReplayUI.ChannelList.ToggleCamera(last, cam)
                End If

            Case ShortcutFunction.ReplayToggleSelectedEventCamera1, ShortcutFunction.ReplayToggleSelectedEventCamera2, ShortcutFunction.ReplayToggleSelectedEventCamera3, ShortcutFunction.ReplayToggleSelectedEventCamera4,
                 ShortcutFunction.ReplayToggleSelectedEventCamera5, ShortcutFunction.ReplayToggleSelectedEventCamera6, ShortcutFunction.ReplayToggleSelectedEventCamera7, ShortcutFunction.ReplayToggleSelectedEventCamera8
                Dim cam As Integer = CInt(fn) - 700500
                m_ReplayUI.ChannelList.ToggleSelectedCamera(cam)

            Case ShortcutFunction.ReplaySelectedEventCameraOff, ShortcutFunction.ReplaySelectedEventCameraOn, ShortcutFunction.ReplaySelectedEventSingleCameraOn,
                 ShortcutFunction.ReplayLastEventCameraOff, ShortcutFunction.ReplayLastEventCameraOn, ShortcutFunction.ReplayLastEventSingleCameraOn
                Dim cam As Integer = 0
                ' value is a 1-based camera number, so 3 means camera index 2, and it must be
                ' below SlotCount. The target is the current channel's selected clip or its list's
                ' last event. The single-camera variants enable the chosen camera and then disable
                ' every other slot.
                If Integer.TryParse(value, cam) Then
                    cam -= 1
                    If cam >= 0 AndAlso cam < m_Player.SlotCount Then
                        Dim target As ChannelInfo = Nothing
                        Select Case fn
                            Case ShortcutFunction.ReplaySelectedEventSingleCameraOn, ShortcutFunction.ReplaySelectedEventCameraOn, ShortcutFunction.ReplaySelectedEventCameraOff
                                Dim selectedChannel As ReplayChannel = Me.GetActiveChannel(ReplayChannelType.Current)
                                If selectedChannel IsNot Nothing Then target = selectedChannel.GetSelectedClip()
                            Case Else
                                Dim lastChannel As ReplayChannel = Me.GetActiveChannel(ReplayChannelType.Current)
                                If lastChannel IsNot Nothing Then target = Me.GetLastEvent(lastChannel.SelectedIndex)
                        End Select

                        If target IsNot Nothing Then
                            Select Case fn
                                Case ShortcutFunction.ReplaySelectedEventCameraOff, ShortcutFunction.ReplayLastEventCameraOff
                                    m_ReplayUI.ChannelList.SetCameraEnabled(target, cam, False)
                                Case ShortcutFunction.ReplaySelectedEventCameraOn, ShortcutFunction.ReplaySelectedEventSingleCameraOn,
                                     ShortcutFunction.ReplayLastEventCameraOn, ShortcutFunction.ReplayLastEventSingleCameraOn
                                    m_ReplayUI.ChannelList.SetCameraEnabled(target, cam, True)
                            End Select

                            If fn = ShortcutFunction.ReplayLastEventSingleCameraOn OrElse fn = ShortcutFunction.ReplaySelectedEventSingleCameraOn Then
                                For i As Integer = 0 To m_Player.SlotCount - 1
                                    If i <> cam Then m_ReplayUI.ChannelList.SetCameraEnabled(target, i, False)
                                Next
                            End If
                        End If
                    End If
                End If

            Case ShortcutFunction.ReplayShowHide
                Me.QueueRefresh()

            Case ShortcutFunction.ReplayChangeDirection
                Dim ch As ReplayChannel = Me.GetActiveChannel(channelType)
                If ch IsNot Nothing Then Me.SetReverse(channelType, Not ch.Reverse)

            Case ShortcutFunction.ReplaySetDirectionForward
                Me.SetReverse(channelType, False)

            Case ShortcutFunction.ReplaySetDirectionBackward
                Me.SetReverse(channelType, True)

            ' Direction is set before resuming, so playback starts in the requested direction.
            Case ShortcutFunction.ReplayPlayForward
                Dim ch As ReplayChannel = Me.GetActiveChannel(channelType)
                If ch IsNot Nothing Then
                    Me.SetReverse(channelType, False)
                    ch.ResumeOrStart()
                End If

            Case ShortcutFunction.ReplayPlayBackward
                Dim ch As ReplayChannel = Me.GetActiveChannel(channelType)
                If ch IsNot Nothing Then
                    Me.SetReverse(channelType, True)
                    ch.ResumeOrStart()
                End If

            Case ShortcutFunction.ReplayFastForward
                Me.SetReverse(channelType, False)
                ' Speed defaults to 4 when value is empty. Non-numeric text gives 0, because
                ' TryParse writes 0 when it fails. Direction is set before the speed is applied.
                Dim speed As Integer = 4
                If Not String.IsNullOrEmpty(value) Then Integer.TryParse(value, speed)
                Dim ch As ReplayChannel = Me.GetActiveChannel(channelType)
                If ch IsNot Nothing Then ch.StartPlayback(speed)

            Case ShortcutFunction.ReplayFastBackward
                Me.SetReverse(channelType, True)
                Dim speed As Integer = 4
                If Not String.IsNullOrEmpty(value) Then Integer.TryParse(value, speed)
                Dim ch As ReplayChannel = Me.GetActiveChannel(channelType)
                If ch IsNot Nothing Then ch.StartPlayback(speed)

            Case ShortcutFunction.ReplaySetLastEventText
                Dim ch As ReplayChannel = Me.GetActiveChannel(ReplayChannelType.Current)
                If ch IsNot Nothing Then
                    Dim last As ChannelInfo = Me.GetLastEvent(ch.SelectedIndex)
                    If last IsNot Nothing Then m_ReplayUI.SetEventText(last, value, -1)
                End If

            Case ShortcutFunction.ReplaySetSelectedEventText
                m_ReplayUI.SetSelectedEventText(value, -1)

            Case ShortcutFunction.ReplaySetSelectedEventTextCamera, ShortcutFunction.ReplaySetLastEventTextCamera
                ' value is a 1-based camera, a comma, then the text, so "2,Goal" sets the text for
                ' camera index 1. A missing or leading comma, a non-number or an out-of-range
                ' camera does nothing, and text after the first comma may contain more commas.
                Dim comma As Integer = value.IndexOf(",")
                If comma > 0 Then
                    Dim cam As Integer = 0
                    If Integer.TryParse(value.Substring(0, comma), cam) Then
                        cam -= 1
                        If cam >= 0 AndAlso cam < m_Player.SlotCount Then
                            Dim text As String = value.Substring(comma + 1)
                            If fn = ShortcutFunction.ReplaySetLastEventTextCamera Then
                                Dim ch As ReplayChannel = Me.GetActiveChannel(ReplayChannelType.Current)
                                If ch IsNot Nothing Then
                                    Dim last As ChannelInfo = Me.GetLastEvent(ch.SelectedIndex)
                                    If last IsNot Nothing Then m_ReplayUI.SetEventText(last, text, cam)
                                End If
                            Else
                                m_ReplayUI.SetSelectedEventText(text, cam)
                            End If
                        End If
                    End If
                End If

            Case ShortcutFunction.ReplayPlayPause
                Dim ch As ReplayChannel = Me.GetActiveChannel(channelType)
                If ch IsNot Nothing Then ch.TogglePlay()

            Case ShortcutFunction.ReplayPlay
                Dim ch As ReplayChannel = Me.GetActiveChannel(channelType)
                If ch IsNot Nothing Then ch.ResumeOrStart()

            Case ShortcutFunction.ReplayPause
                Dim ch As ReplayChannel = Me.GetActiveChannel(channelType)
                If ch.Playing Then ch.Play()

            Case ShortcutFunction.ReplayJumpToNow
                Me.JumpToNow(channelType)

            ' Jumps the current channel to now, then marks in from recorded material at that
            ' point.
            Case ShortcutFunction.ReplayMarkInRecordedNow
                Me.JumpToNow(ReplayChannelType.Current)
                Me.MarkIn(False)

            Case ShortcutFunction.ReplayJumpFrames
                If value IsNot Nothing Then
                    ' The +=/-= prefixes are stripped, so +=3 becomes 3 and -=3 becomes -3.
                    value = value.Replace("+=", "")
                    value = value.Replace("-=", "-")
                End If
                Dim frames As Integer = 0
                If Integer.TryParse(value, frames) Then
                    Dim multiplier As Integer = 1
                    Dim ch As ReplayChannel = Me.GetActiveChannel(channelType)
                    ' While the channel's _isEnabled flag is on, the count is multiplied by
                    ' 10,000,000 divided by the frame rate, which is 400,000 at a FrameRate of 25,
                    ' instead of being used as is.
                    If ch IsNot Nothing AndAlso ch._isEnabled Then
                        multiplier = CInt(10000000.0 / m_Player.Session.Format.FrameRate)
                        frames = frames * multiplier
                    End If
                    Me.JumpFrames(channelType, frames)
                End If

            Case ShortcutFunction.ReplayJumpFramesFastOn, ShortcutFunction.ReplayJumpFramesFastOff
                Dim ch As ReplayChannel = Me.GetActiveChannel(channelType)
                If ch IsNot Nothing Then
                    If fn = ShortcutFunction.ReplayJumpFramesFastOn Then
                        ch._isEnabled = True
                    Else
                        ch._isEnabled = False
                    End If
                End If

            Case ShortcutFunction.ReplayChangeSpeed
                ' Same prefix stripping. ChangeSpeed adds the delta to CurrentRate and ApplyRate
                ' clamps the result, so -=0.25 from 0.5 gives 0.25 and +=1 from 0.5 gives 1.
                If value IsNot Nothing Then
                    value = value.Replace("+=", "")
                    value = value.Replace("-=", "-")
                End If
                Dim delta As Double = 0.0
                If BrowserLauncher.TryParseDouble(value, delta) Then
                    Me.ChangeSpeed(channelType, delta)
                End If

            Case ShortcutFunction.ReplaySetSpeed
                Dim speed As Double = 0.0
                If BrowserLauncher.TryParseDouble(value, speed) Then
                    Me.ApplyRate(channelType, speed, True)
                End If

            Case ShortcutFunction.ReplayExportLastEvent
                Me.ExportLastEvent(channelType, value)

            Case ShortcutFunction.ReplayUpdateSelectedInPoint, ShortcutFunction.ReplayUpdateSelectedOutPoint
                Dim ch As ReplayChannel = Me.GetActiveChannel(channelType)
                If ch IsNot Nothing Then
                    If fn = ShortcutFunction.ReplayUpdateSelectedInPoint Then
                        ch.GoToInPoint()
                    Else
                        ch.GoToOutPoint()
                    End If
                End If

            Case ShortcutFunction.ReplayUpdateSelectedSpeed, ShortcutFunction.ReplayUpdateSelectedSpeedDefault
                Dim ch As ReplayChannel = Me.GetActiveChannel(channelType)
                If ch IsNot Nothing Then
                    ' Writes either DefaultRate or the channel's present speed through the
                    ' channel's SetVolume.
                    If fn = ShortcutFunction.ReplayUpdateSelectedSpeedDefault Then
                        ch.SetVolume(DefaultRate)
                    Else
                        ch.SetVolume(ch.Speed)
                    End If
                End If

            Case ShortcutFunction.ReplayMoveSelectedInPoint, ShortcutFunction.ReplayMoveSelectedOutPoint
                Dim ch As ReplayChannel = Me.GetActiveChannel(channelType)
                If ch IsNot Nothing Then
                    ' value is a signed frame count with an optional +=/-= prefix; zero or
                    ' non-numeric text does nothing.
                    If value IsNot Nothing Then
                        value = value.Replace("+=", "")
                        value = value.Replace("-=", "-")
                    End If
                    Dim frames As Integer = 0
                    If Integer.TryParse(value, frames) AndAlso frames <> 0 Then
                        If fn = ShortcutFunction.ReplayMoveSelectedInPoint Then
                            ch.TrimStart(frames)
                        Else
                            ch.TrimEnd(frames)
                        End If
                    End If
                End If

            Case ShortcutFunction.ReplaySelectNextEvent
                Dim ch As ReplayChannel = Me.GetActiveChannel(channelType)
                If ch IsNot Nothing Then
                    ch.StepClip(1)
                    ' After stepping, the control follows the new selection only when the channel
                    ' is the current one.
                    If Me.IsCurrentChannel(ch) Then m_ReplayUI.SelectItem(ch.GetSelectedClip())
                End If

            Case ShortcutFunction.ReplaySelectPreviousEvent
                Dim ch As ReplayChannel = Me.GetActiveChannel(channelType)
                If ch IsNot Nothing Then
                    ch.StepClip(-1)
                    If Me.IsCurrentChannel(ch) Then m_ReplayUI.SelectItem(ch.GetSelectedClip())
                End If

            Case ShortcutFunction.ReplaySelectFirstEvent
                Dim ch As ReplayChannel = Me.GetActiveChannel(channelType)
                If ch IsNot Nothing Then
                    ' The first or last event is selected in the control for the current channel,
                    ' then set as the channel's only clip with both flags on.
                    Dim first As ChannelInfo = Me.GetFirstEvent(ch.SelectedIndex)
                    If first IsNot Nothing Then
                        If Me.IsCurrentChannel(ch) Then m_ReplayUI.SelectItem(first)
                        ch.SetClips(New ChannelInfo() {first}, True, True)
                    End If
                End If

            Case ShortcutFunction.ReplaySelectLastEvent
                Dim ch As ReplayChannel = Me.GetActiveChannel(channelType)
                If ch IsNot Nothing Then
                    Dim last As ChannelInfo = Me.GetLastEvent(ch.SelectedIndex)
                    If last IsNot Nothing Then
                        If Me.IsCurrentChannel(ch) Then m_ReplayUI.SelectItem(last)
                        ch.SetClips(New ChannelInfo() {last}, True, True)
                    End If
                End If

            Case ShortcutFunction.ReplaySelectAllEvents
                m_ReplayUI.SelectAll()

            Case ShortcutFunction.ReplayPlayNext
                Dim ch As ReplayChannel = Me.GetActiveChannel(channelType)
                If ch IsNot Nothing Then ch.PauseRender()

            Case ShortcutFunction.ReplayPlayPrevious
                Dim ch As ReplayChannel = Me.GetActiveChannel(channelType)
                If ch IsNot Nothing Then ch.ResumeRender()

            Case ShortcutFunction.ReplayDeleteLastEvent, ShortcutFunction.ReplayDeleteSelectedEvent
                Dim ch As ReplayChannel = Me.GetActiveChannel(ReplayChannelType.Current)
                If ch IsNot Nothing Then
                    ' Always uses the current channel; the target is its list's last event or its
                    ' selected clip, and nothing happens when that is Nothing.
                    Dim target As ChannelInfo = Nothing
                    If fn = ShortcutFunction.ReplayDeleteLastEvent Then
                        Dim listIndex As Integer = ch.SelectedIndex
                        target = Me.GetLastEvent(listIndex)
                    Else
                        target = ch.GetSelectedClip()
                    End If
                    If target IsNot Nothing Then
                        ch.ReplaceClip(target)
                        Me.UpdateEventList(True, Nothing)
                    End If
                End If

            Case ShortcutFunction.ReplayMoveLastEvent, ShortcutFunction.ReplayCopyLastEvent, ShortcutFunction.ReplayDuplicateLastEvent,
                 ShortcutFunction.ReplayMoveSelectedEvent, ShortcutFunction.ReplayCopySelectedEvent, ShortcutFunction.ReplayDuplicateSelectedEvent
                ' The variant is read from the member's name: duplicate copies within the same
                ' list, move moves, and selected uses the selected clip instead of the list's last
                ' event. value is the target list, replaced by the source list for duplicates. Or
                ' evaluates both sides, so TryParse always runs. For example, ReplayCopyLastEvent
                ' with 3 copies the selected list's last event into list 3.
                Dim targetList As Integer = 0
                Dim duplicate As Boolean = False
                Dim move As Boolean = False
                If fn.ToString().ToLower().Contains("duplicate") Then duplicate = True
                If fn.ToString().ToLower().Contains("move") Then move = True
                If Integer.TryParse(value, targetList) Or duplicate Then
                    Dim ch As ReplayChannel = Me.GetActiveChannel(channelType)
                    If ch IsNot Nothing Then
                        Dim sourceList As Integer = ch.SelectedIndex
                        If duplicate Then targetList = sourceList
                        Dim item As ChannelInfo = Nothing
                        If fn.ToString().ToLower().Contains("selected") Then
                            item = ch.GetSelectedClip()
                        Else
                            item = Me.GetLastEvent(sourceList)
                        End If
                        If item IsNot Nothing Then
                            If Not move Then
                                m_Player.Session.Events.Copy(item, sourceList, targetList, m_Player.Session.SortEvents)
                            Else
                                m_Player.Session.Events.Move(item, sourceList, targetList, m_Player.Session.SortEvents)
                            End If
                            Me.UpdateEventList(True, Nothing)
                        End If
                    End If
                End If

            Case ShortcutFunction.ReplayMoveSelectedEventUp, ShortcutFunction.ReplayMoveSelectedEventDown
                If fn = ShortcutFunction.ReplayMoveSelectedEventUp Then
                    m_ReplayUI.MoveSelectedUp()
                Else
                    m_ReplayUI.MoveSelectedDown()
                End If

            Case ShortcutFunction.ReplaySetAudioSource
                ' value must match a ReplayAudioSource name exactly, case included. Channels are
                ' flushed only when neither channel is busy; otherwise the session holds the new
                ' source without a flush.
                For Each src As ReplayAudioSource In [Enum].GetValues(GetType(ReplayAudioSource))
                    If src.ToString() = value Then
                        m_Player.Session.AudioSource = src
                        If Not m_Player.FirstChannel.IsBusy And Not m_Player.SecondChannel.IsBusy Then
                            m_Player.FlushChannels()
                        End If
                        Exit For
                    End If
                Next

            Case ShortcutFunction.ReplayStopEvents
                Me.StopEvents(channelType)

            Case Else
                Return False
        End Select

        Return True
    End Function

    ''' <summary>
    ''' View 0 selects this input for preview, view 1 the preview input, and view 2 or higher sets
    ''' the current channel's angle to the index minus 2, so view 4 gives angle 2. Negative indexes
    ''' are ignored and errors only logged.
    ''' </summary>
    Private Sub MultiView_Clicked(sender As Object, e As MultiViewClickEventArgs) Handles m_MultiViewRenderer.ViewClicked
        Try
            If e.Index >= 0 Then
                If e.Index >= 2 Then
                    Dim ch As ReplayChannel = Me.GetActiveChannel(ReplayChannelType.Current)
                    If ch IsNot Nothing Then ch.SetAngle(e.Index - 2, True, True)
                ElseIf e.Index = 0 Then
                    Me.ReplayUI_SelectPreviewA(m_ReplayUI, EventArgs.Empty)
                Else
                    Me.ReplayUI_SelectPreviewB(m_ReplayUI, EventArgs.Empty)
                End If
            End If
        Catch ex As Exception
            Logger.Log("ReplayMultiView.MouseClick", ex.ToString)
        End Try
    End Sub

    Public Sub StopEvents(channelType As ReplayChannelType)
        Dim ch As ReplayChannel = Me.GetActiveChannel(channelType)
        If ch IsNot Nothing Then ch.StopAll()
    End Sub

    Private Function IsCurrentChannel(ch As ReplayChannel) As Boolean
        If ch Is Me.GetActiveChannel(ReplayChannelType.Current) Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Returns Nothing when the list is empty, so callers must check before use; GetFirstEvent
    ''' below behaves the same way.
    ''' </summary>
    Private Function GetLastEvent(listIndex As Integer) As ChannelInfo
        Dim count As Integer = m_Player.Session.Events.Count(listIndex)
        If count > 0 Then Return m_Player.Session.Events.EventAt(listIndex, count - 1)
        Return Nothing
    End Function

    Private Function GetFirstEvent(listIndex As Integer) As ChannelInfo
        Dim count As Integer = m_Player.Session.Events.Count(listIndex)
        If count > 0 Then Return m_Player.Session.Events.EventAt(listIndex, 0)
        Return Nothing
    End Function

    ''' <summary>
    ''' Acts only when the direction actually changes and the channel's indexer reports True for its
    ''' current angle. A channel that is not playing refreshes its position after the flip. For the
    ''' current channel, the control's IsLocked flag and the PlayForward and PlayBackward tallies
    ''' follow.
    ''' </summary>
    Private Sub SetReverse(channelType As ReplayChannelType, reverse As Boolean)
        Dim ch As ReplayChannel = Me.GetActiveChannel(channelType)
        If ch IsNot Nothing AndAlso reverse <> ch.Reverse AndAlso ch(ch.Angle) Then
            Dim previous As Boolean = ch.Reverse
            ch.Reverse = reverse
            If Not ch.Playing And Not (previous = reverse) Then ch.RefreshPosition()
            If Me.IsCurrentChannel(ch) Then
                m_ReplayUI.IsLocked = reverse
                Me.SetTally("PlayForward", Not reverse)
                Me.SetTally("PlayBackward", reverse)
            End If
        End If
    End Sub

    ''' <summary>
    ''' ReplayPlayEvent and ReplayPlayLastEvent play in place; every other function routed here
    ''' plays to output. Music and all-cameras are off in both cases.
    ''' </summary>
    Private Sub PlayEvent(fn As ShortcutFunction, channelType As ReplayChannelType, clip As ChannelInfo)
        Dim clips As ChannelInfo() = New ChannelInfo() {clip}
        If fn = ShortcutFunction.ReplayPlayEvent Or fn = ShortcutFunction.ReplayPlayLastEvent Then
            Me.PlayEvents(channelType, clips, False, False, False)
        Else
            Me.PlayEvents(channelType, clips, True, False, False)
        End If
    End Sub

    ''' <summary>
    ''' Case-insensitive match against a fixed list of fourteen shortcut names; Nothing gives False.
    ''' </summary>
    Public Shared Function IsReplayShortcut(name As String) As Boolean
        If name Is Nothing Then Return False
        Dim names As String() = New String() {"ReplayPlayEvent", "ReplayPlayEventToOutput", "ReplayMarkInOut", "ReplayMarkInOutLive",
                                              "ReplayMarkInOutRecorded", "ReplaySetLastEventText", "ReplayJumpFrames", "ReplayChangeSpeed",
                                              "ReplayExportLastEvent", "ReplayMoveSelectedInPoint", "ReplayMoveSelectedOutPoint",
                                              "ReplaySetSelectedEventText", "ReplayMoveLastEvent", "ReplayMoveSelectedEvent"}
        For Each n As String In names
            If n.ToLower() = name.ToLower() Then Return True
        Next
        Return False
    End Function

    Public Shared Function GetActiveInstance() As CallPanelBase
        Return instance
    End Function

    ''' <summary>
    ''' With a replay input, it creates the preview input if it is missing and reapplies sources
    ''' while not recording. Without one, it removes any leftover preview input.
    ''' </summary>
    Public Shared Sub RefreshActiveInstance()
        Dim preview As ReplayPreviewInput = ReplayPreviewInput.GetCurrent()
        If instance IsNot Nothing Then
            If preview Is Nothing Then instance.RegisterNewInput()
            instance.EnsureSourcesConfigured()
        ElseIf preview IsNot Nothing Then
            AppState.Channels.RemoveInput(preview)
        End If
    End Sub

    Private Sub ReplayUI_SpeedChanged(sender As Object, e As ReplayChannelEventArgs) Handles m_ReplayUI.ClipCut
        Try
            Me.ApplyRate(ReplayChannelType.Current, e.Scale, True)
        Catch ex As Exception
            Logger.Log("Replay_SpeedChanged", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Recording health checks run only while recording, and the oldest segment advances when the
    ''' first channel's indexer at 0 is False. Camera names refresh on every tick. On an error the
    ''' recording display is resynced, live mode is dropped if recording stopped, and the error is
    ''' shown.
    ''' </summary>
    Private Sub ReplayUI_Tick(sender As Object, e As EventArgs) Handles m_ReplayUI.VolumeChanged
        Try
            If m_Player IsNot Nothing Then
                If m_Player.IsRecording Then
                    m_Player.CheckStreamErrors()
                    m_Player.CheckDiskSpace()
                    m_Player.CheckStreamDiscontinuity()
                    Dim first As ReplayChannel = m_Player.FirstChannel
                    If first IsNot Nothing AndAlso Not first(0) Then m_Player.UpdateOldestSegment()
                End If
                Me.UpdateCameraNames()
            End If
        Catch ex As Exception
            Me.UpdateRecordingState()
            If m_Player IsNot Nothing AndAlso Not m_Player.IsRecording Then Me.SetLive(False)
            Logger.Show(ex, "ReplayTick")
        End Try
    End Sub

    ''' <summary>
    ''' While recording, gathers each recording stream's pending-buffer count and logs them all when
    ''' any exceeds BufferWarningLevel. Errors are logged quietly.
    ''' </summary>
    Private Sub ReplayUI_FastTick(sender As Object, e As EventArgs) Handles m_ReplayUI.RecordStarted
        Try
            If m_PreviewResized Then m_PreviewResized = False
            If m_Player IsNot Nothing AndAlso m_Player.IsRecording Then
                m_Player.StopChannels()
                Dim streams As CameraStream() = m_Player.GetStreams()
                If streams IsNot Nothing Then
                    Dim warn As Boolean = False
                    ' One slot per stream; non-recording streams stay 0. Zero entries are left out
                    ' of the log, so counts 0, 7 and 2 produce "1: 7,2: 2,".
                    Dim pending(streams.Length - 1) As Integer
                    For i As Integer = 0 To streams.Length - 1
                        If streams(i) IsNot Nothing AndAlso TypeOf streams(i) Is RecordingStream Then
                            Dim rs As RecordingStream = DirectCast(streams(i), RecordingStream)
                            pending(i) = rs.PendingBuffers
                            If pending(i) > BufferWarningLevel Then warn = True
                        End If
                    Next
                    If warn Then
                        Dim sb As New System.Text.StringBuilder()
                        For j As Integer = 0 To pending.Length - 1
                            If pending(j) > 0 Then sb.Append(CStr(j) & ": " & CStr(pending(j)) & ",")
                        Next
                        Logger.Log("Replay.RecordBuffers", sb.ToString())
                    End If
                End If
            End If
        Catch ex As Exception
            Logger.LogQuiet(ex, "ReplayTickFast")
        End Try
    End Sub

    ''' <summary>
    ''' Brings the control's record button, the mini control and the Recording tally into line with
    ''' the recorder's actual state.
    ''' </summary>
    Private Sub UpdateRecordingState()
        If m_ReplayUI IsNot Nothing Then m_ReplayUI.IsOutput = m_Player.IsRecording
        If m_ReplayUIMini IsNot Nothing Then m_ReplayUIMini.IsRecording = m_Player.IsRecording
        Me.SetTally("Recording", m_Player.IsRecording)
    End Sub

    Private Sub ReplayUI_SaveConfig(sender As Object, e As EventArgs) Handles m_ReplayUI.RecordStopped
        Me.SaveConfig()
    End Sub

    Private Sub ReplayUI_Refresh(sender As Object, e As EventArgs) Handles m_ReplayUI.ButtonPressed
        Me.RefreshCurrent()
    End Sub

    Private Sub RefreshCurrent()
        Dim ch As ReplayChannel = Me.GetActiveChannel(ReplayChannelType.Current)
        If ch IsNot Nothing Then ch.RefreshDisplay()
    End Sub

    Private Sub SaveConfig()
        Me.SaveConfigLocked()
    End Sub

    ''' <summary>
    ''' Saves the session under its own lock, the same lock the music handler takes, so the two
    ''' saves do not interleave.
    ''' </summary>
    Private Sub SaveConfigLocked()
        Try
            SyncLock m_Player.Session
                m_Player.Session.Save()
            End SyncLock
        Catch ex As Exception
            Logger.Log("Replay_SaveConfig", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reports the first channel's MissedFrames, or 0 without a player or channel; Reset clears the
    ''' same counter.
    ''' </summary>
    Public ReadOnly Property ActiveAngle As Integer
        Get
            If m_Player IsNot Nothing AndAlso m_Player.FirstChannel IsNot Nothing Then Return m_Player.FirstChannel.MissedFrames
            Return 0
        End Get
    End Property

    Public ReadOnly Property PreviewOffset As Integer
        Get
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Formats the first channel's decoder buffer count and, while recording, each recording
    ''' stream's pending and dropped counts. A buffer count of 12 with one stream at 3 pending and 1
    ''' dropped gives "Buffer: 12 (3 1)". It returns an empty string without a decoder.
    ''' </summary>
    Public ReadOnly Property BufferStatus As String
        Get
            If m_Player IsNot Nothing AndAlso m_Player.FirstChannel IsNot Nothing AndAlso m_Player.FirstChannel.Decoder IsNot Nothing Then
                Dim sb As New System.Text.StringBuilder()
                sb.Append("Buffer: " & CStr(m_Player.FirstChannel.Decoder.BufferCount))
                If m_Player.IsRecording Then
                    Dim streams As CameraStream() = m_Player.GetStreams()
                    If streams IsNot Nothing Then
                        For Each stream As CameraStream In streams
                            If stream IsNot Nothing AndAlso TypeOf stream Is RecordingStream Then
                                Dim rs As RecordingStream = DirectCast(stream, RecordingStream)
                                sb.Append(" (" & CStr(rs.PendingBuffers) & " " & CStr(rs.DroppedFrames) & ")")
                            End If
                        Next
                    End If
                End If
                Return sb.ToString()
            End If
            Return ""
        End Get
    End Property

    Public ReadOnly Property BufferLength As Integer
        Get
            If m_Player IsNot Nothing AndAlso m_Player.FirstChannel IsNot Nothing AndAlso m_Player.FirstChannel.Decoder IsNot Nothing Then Return m_Player.FirstChannel.Decoder.BufferCount
            Return 0
        End Get
    End Property

    Public Sub Reset() Implements IResettable.Reset
        If m_Player IsNot Nothing AndAlso m_Player.FirstChannel IsNot Nothing Then m_Player.FirstChannel.ResetMissedFrames()
    End Sub

    Public ReadOnly Property PreviewPadding As Integer
        Get
            Return 0
        End Get
    End Property

#Region "Music"

    ''' <summary>
    ''' Acts only when the control's setting differs from the session's. The session is updated and
    ''' saved under its lock, then music starts only if enabled while the active renderer is
    ''' playing, and otherwise it is stopped.
    ''' </summary>
    Private Sub ReplayUI_MusicChanged(ByVal sender As Object, ByVal e As EventArgs) Handles m_ReplayUI.PlayClicked
        Dim ch As ReplayChannel
        Try
            If m_ReplayUI.MusicEnabled <> m_Player.Session.MusicEnabled Then
                SyncLock m_Player.Session
                    m_Player.Session.MusicEnabled = m_ReplayUI.MusicEnabled
                    m_Player.Session.Save()
                End SyncLock
                ch = m_Player.ActiveChannel
                If m_ReplayUI.MusicEnabled AndAlso ch.ActiveRenderer.IsPlaying() Then
                    ch.ActiveRenderer.StartMusic()
                Else
                    ch.ActiveRenderer.StopMusic()
                End If
            End If
        Catch ex As Exception
            Logger.Log("Replay_MusicChanged", ex.ToString)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Read from the control. Setting it updates both the control and the active channel's
    ''' renderer, and does nothing before the control exists.
    ''' </summary>
    Public Overrides Property [Loop] As Boolean
        Get
            If m_ReplayUI IsNot Nothing Then Return m_ReplayUI.LoopChecked
            Return False
        End Get
        Set(value As Boolean)
            If m_ReplayUI IsNot Nothing Then
                m_ReplayUI.LoopChecked = value
                m_Player.ActiveChannel.ActiveRenderer.LoopEnabled = value
            End If
        End Set
    End Property

    Private Sub ReplayUI_LoopChanged(sender As Object, e As EventArgs) Handles m_ReplayUI.CancelClicked
        Try
            ' Applies the control's loop setting to the active renderer, then lets the channel
            ' list refresh its loop display for this input.
            m_Player.ActiveChannel.ActiveRenderer.LoopEnabled = m_ReplayUI.LoopChecked
            AppState.Channels.UpdateLoop(Me)
        Catch ex As Exception
            Logger.Log("Replay_LoopChanged", ex.ToString)
        End Try
    End Sub

    Private Sub ReplayUI_ReverseChanged(sender As Object, e As EventArgs) Handles m_ReplayUI.ZoomChanged
        Try
            Me.SetReverse(ReplayChannelType.Current, m_ReplayUI.IsLocked)
        Catch ex As Exception
            Logger.Log("Replay_ReverseChanged", ex.ToString)
        End Try
    End Sub

    Private Sub ReplayUI_KeyFocus(sender As Object, e As EventArgs) Handles m_ReplayUI.FocusChanged
        Try
            ' Records the control that raised the event as the channel list's focused control.
            AppState.Channels.FocusedControl = DirectCast(sender, Control)
        Catch ex As Exception
            Logger.Log("Replay_KeyFocus", ex.ToString)
        End Try
    End Sub

    Private Sub Controller_ControlReceived(sender As Object, e As ExternalControlEventArgs) Handles m_ReplayController.ControlReceived
        ' The multiplier for larger jumps below is 10,000,000 divided by the frame rate, for
        ' example 400,000 at 25.
        Dim framesPerSecond As Integer = CInt(10000000.0 / m_Player.Session.Format.FrameRate)
        Dim device As ExternalControlDevice
        Dim multiplier As Integer
        Dim controlKeys As ReplayControllerKeys
        Dim steps, frames, factor As Integer
        Dim controlType As ExternalControlType = e.ControlType

        If controlType = ExternalControlType.JogWheel Then
            ' A jog value of 7 changes the speed by 1.0 and 1 changes it by about 0.14, before
            ' ApplyRate clamps the result to 0..1.
            Me.ChangeSpeed(ReplayChannelType.Current, e.Value / 7.0)
            e.Handled = True
        ElseIf controlType = ExternalControlType.Shuttle Then
            device = DirectCast(sender, ExternalControlDevice)
            multiplier = 1
            ' A fixed offset is subtracted from the device's ControlKeys. The comparison is true
            ' only when bit value 2048 is set in the result, and then each shuttle unit jumps by
            ' the larger multiplier instead of one.
            controlKeys = CType(CInt(device.ControlKeys) - 16777215, ReplayControllerKeys)
            If CInt(controlKeys) = (CInt(controlKeys) Or 2048) Then multiplier = framesPerSecond
            Me.JumpFrames(ReplayChannelType.Current, e.Value * multiplier)
            e.Handled = True
        ElseIf controlType = ExternalControlType.MouseWheel AndAlso (Control.ModifierKeys = Keys.Control Or Control.ModifierKeys = Keys.Alt Or Control.ModifierKeys = Keys.Shift) Then
            ' Converts the wheel delta to 120-unit notches, rounded, then moves it one further
            ' from zero, so any nonzero delta gives a nonzero step: 120 gives 2, 60 gives 1
            ' because 0.5 rounds to 0, and -120 gives -2. Only the sign is used afterwards.
            steps = CInt(e.Value / 120.0)
            If e.Value > 0 Then
                steps += 1
            ElseIf e.Value < 0 Then
                steps -= 1
            End If
            If steps <> 0 Then
                ' Control jumps one unit per wheel event and Alt jumps by the larger multiplier;
                ' Shift changes speed by 1/7. None of these scale with the notch count.
                If Control.ModifierKeys = Keys.Control Or Control.ModifierKeys = Keys.Alt Then
                    factor = 1
                    If Control.ModifierKeys = Keys.Alt Then factor = framesPerSecond
                    If steps > 0 Then
                        frames = 1 * factor
                    Else
                        frames = -1 * factor
                    End If
                    Me.JumpFrames(ReplayChannelType.Current, frames)
                ElseIf Control.ModifierKeys = Keys.Shift Then
                    If steps > 0 Then
                        frames = 1
                    Else
                        frames = -1
                    End If
                    Me.ChangeSpeed(ReplayChannelType.Current, frames / 7.0)
                End If
            End If
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Speed changes are relative to CurrentRate, and ApplyRate clamps the sum; errors are only
    ''' logged.
    ''' </summary>
    Private Sub ChangeSpeed(channelType As ReplayChannelType, delta As Double)
        Try
            Me.ApplyRate(channelType, CurrentRate + delta, True)
        Catch ex As Exception
            Logger.Log("Replay_ControllerChangeSpeed", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Seeks the resolved channel by a signed frame count; errors are only logged.
    ''' </summary>
    Private Sub JumpFrames(channelType As ReplayChannelType, frames As Integer)
        Try
            Dim ch As ReplayChannel = Me.GetActiveChannel(channelType)
            If ch IsNot Nothing Then ch.SeekByFrames(frames)
        Catch ex As Exception
            Logger.Log("ReplayControllerJump", ex.ToString)
        End Try
    End Sub

    'This is called by the form when the resizer is clicked
    Private Sub ReplayForm_PreviewResized(ByVal sender As Object, ByVal e As EventArgs) Handles m_ReplayForm.PreviewResized
        ' Flags the resize for the fast tick and resizes the display's render target to the new
        ' preview size.
        m_PreviewResized = True
        Dim screen As ReplayDisplay = m_ReplayScreen
        If screen IsNot Nothing Then screen.ResizeTarget()
    End Sub

    Private Sub ReplayUI_PlayPrevious(sender As Object, e As EventArgs) Handles m_ReplayUI.SpeedChanged
        If m_Player.ActiveChannel IsNot Nothing Then m_Player.ActiveChannel.ResumeRender()
    End Sub

    Private Sub ReplayUI_RefreshList(sender As Object, e As EventArgs) Handles m_ReplayUI.DragEnded
        Me.UpdateEventList(True, Nothing)
    End Sub

    ''' <summary>
    ''' Seeks the resolved channel to the player's current ChannelPosition.
    ''' </summary>
    Public Sub JumpToNow(channelType As ReplayChannelType)
        Dim ch As ReplayChannel = Me.GetActiveChannel(channelType)
        If ch IsNot Nothing Then ch.SeekTo(m_Player.ChannelPosition, True, True, True, -1)
    End Sub

    Private Sub ReplayUI_JumpToNow(sender As Object, e As EventArgs) Handles m_ReplayUI.EnableChanged
        Me.JumpToNow(ReplayChannelType.Current)
    End Sub

    Private Sub ReplayUI_PlayById(sender As Object, e As EventArgs) Handles m_ReplayUI.ColumnClicked
        Me.PlayEventsById(ReplayChannelType.Current, Nothing, True)
    End Sub

    ''' <summary>
    ''' With no ids, it opens the ID dialog; if the dialog is already visible it is only focused and
    ''' nothing plays. Only digit characters count. They are grouped by the session's digit count, 4
    ''' or else 3, and nothing plays unless the digits divide evenly. For example, "012345" with
    ''' three digits gives IDs 12 and 345, and the matching events play with the control's music
    ''' setting.
    ''' </summary>
    Private Sub PlayEventsById(channelType As ReplayChannelType, ids As String, toOutput As Boolean)
        If AppHost.MainForm.InvokeRequired Then
            AppHost.MainForm.BeginInvoke(New NotifyCallback(Sub() Me.PlayEventsById(channelType, ids, toOutput)))
        Else
            If String.IsNullOrEmpty(ids) Then
                My.Forms.frmReplayEventId.IdTextBox.Text = ""
                If My.Forms.frmReplayEventId.Visible Then
                    My.Forms.frmReplayEventId.Focus()
                    My.Forms.frmReplayEventId.IdTextBox.Focus()
                    Return
                End If
                If My.Forms.frmReplayEventId.ShowDialog() <> DialogResult.OK Then
                    Return
                End If
                ids = My.Forms.frmReplayEventId.IdTextBox.Text
            End If

            Dim digitCount As Integer
            Dim digits As New List(Of Integer)
            For Each digit As Char In ids
                If Char.IsNumber(digit) Then digits.Add(Integer.Parse(CStr(digit)))
            Next

            digitCount = m_Player.Session.GetIdDigitCount()
            If digits.Count Mod digitCount = 0 AndAlso m_Player IsNot Nothing AndAlso m_Player.Session IsNot Nothing Then
                Dim idList As New List(Of Integer)
                For i As Integer = 0 To digits.Count - 1 Step digitCount
                    If digitCount = 4 Then
                        idList.Add(digits(i) * 1000 + digits(i + 1) * 100 + digits(i + 2) * 10 + digits(i + 3))
                    Else
                        idList.Add(digits(i) * 100 + digits(i + 1) * 10 + digits(i + 2))
                    End If
                Next
                Dim clips As ChannelInfo() = m_Player.Session.Events.FindByIds(idList.ToArray())
                If clips IsNot Nothing AndAlso clips.Length > 0 Then Me.PlayEvents(channelType, clips, toOutput, m_ReplayUI.MusicEnabled, False)
            End If
        End If
    End Sub

    Private Sub ReplayUI_MoveCustom(sender As Object, e As ReplayChannelEventArgs) Handles m_ReplayUI.ScrollChanged
        Try
            If m_Player IsNot Nothing AndAlso m_Player.Session IsNot Nothing Then
                ' Moves the event's clips to the target position within list e.Index, then
                ' rebuilds the list. Errors are shown to the user.
                m_Player.Session.Events.MoveTo(e.Index, e.Channels, e.Target)
                Me.UpdateEventList(True, Nothing)
            End If
        Catch ex As Exception
            Logger.Show(ex, "Replay_EventMoveCustom")
        End Try
    End Sub

    ''' <summary>
    ''' Always reads as False, while a set still reaches the base class.
    ''' </summary>
    Public Overrides Property AutoRestart As Boolean
        Get
            Return False
        End Get
        Set(value As Boolean)
            MyBase.AutoRestart = value
        End Set
    End Property

    Private Class RenderTargetState
        Public _size As Size
        Public _handle As IntPtr
        Public _viewports(5) As SlimDX.Direct3D9.Viewport
        Public _swapChain As SlimDX.Direct3D9.SwapChain
        Public _leftSurfaces(5) As SurfaceBuffer
        Public _rightSurfaces(5) As SurfaceBuffer
    End Class

    Private Class CropState
        Public _source As RenderSource
        Public _sourceRect As Rectangle
        Public _destRect As Rectangle
    End Class

End Class
