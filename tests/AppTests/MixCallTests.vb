Imports System.Threading

Public Class MixCallTests

    Private Shared Sub WaitFor(ByVal condition As Func(Of Boolean))
        Dim until As DateTime = DateTime.Now.AddSeconds(5)
        While Not condition() AndAlso DateTime.Now < until
            Application.DoEvents()
            Thread.Sleep(20)
        End While
    End Sub

    Private Shared Function Levels(ByVal left As Single, ByVal right As Single) As ProgramAudio
        Dim level As New ChannelLevels
        level.Peak(0) = left
        level.Peak(1) = right
        Dim buffer As New ProgramAudio
        buffer.Audio.Levels = New AudioLevels With {.Channels = {level}}
        Return buffer
    End Function

    ' Alerts

    <Fact>
    Public Sub FadeToBlackAlertShowsInStatusLabelOnTheRefreshTimerAndClears()
        Dim f As New frmmain()
        f.Show()
        Try
            AppState.Host.FadedToBlack = True
            WaitFor(Function() f.tAlert.Text.Contains("FADE TO BLACK"))
            Assert.Equal("FADE TO BLACK", f.tAlert.Text)
            AppState.Host.FadedToBlack = False
            WaitFor(Function() f.tAlert.Text = "")
            Assert.Equal("", f.tAlert.Text)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub NotRecordingAlertOnlyOnceEnabledAndOnlyWhileNotRecording()
        Dim f As New frmmain()
        f.Show()
        Try
            Dim alert As Alert = f.Alerts.OfType(Of NotRecordingAlert)().Single()
            f.UpdateAlerts()
            Assert.Equal("", f.tAlert.Text)
            alert.Enabled = True
            f.UpdateAlerts()
            Assert.Equal("NOT RECORDING", f.tAlert.Text)
            AppState.Host.Recording = True
            f.UpdateAlerts()
            Assert.False(alert.Active)
            Assert.Equal("", f.tAlert.Text)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub LowVolumeAlertRaisedAfterQuietPollsAndClearedByALevelAtTheThreshold()
        Dim saved As ProgramAudio = AppState.ProgramSound
        Try
            Dim alert As New LowVolumeAlert With {.ChannelIndex = 0, .Threshold = 0.1F, .NumSecondsToProcess = 3}
            AppState.ProgramSound = Levels(0.05F, 0.02F)
            Assert.False(alert.Process())
            Assert.False(alert.Process())
            Assert.True(alert.Process())
            Assert.True(alert.Process())
            AppState.ProgramSound = Levels(0.05F, 0.1F)
            Assert.False(alert.Process())
            AppState.ProgramSound = Levels(0.05F, 0.02F)
            Assert.False(alert.Process())
        Finally
            AppState.ProgramSound = saved
        End Try
    End Sub

    <Fact>
    Public Sub LowVolumeAlertKeepsItsCountOverAGapInTheLevels()
        Dim saved As ProgramAudio = AppState.ProgramSound
        Try
            Dim alert As New LowVolumeAlert With {.ChannelIndex = 1, .Threshold = 0.1F, .NumSecondsToProcess = 2}
            Dim quiet As ProgramAudio = Levels(0.05F, 0.02F)
            quiet.Audio.Levels.Channels = {New ChannelLevels, quiet.Audio.Levels.Channels(0)}
            AppState.ProgramSound = quiet
            Assert.False(alert.Process())
            AppState.ProgramSound = Levels(0.05F, 0.02F)
            Assert.False(alert.Process())
            AppState.ProgramSound = quiet
            Assert.True(alert.Process())
            alert.Enabled = False
            Assert.False(alert.Process())
        Finally
            AppState.ProgramSound = saved
        End Try
    End Sub

    ' Mix input

    <Fact>
    Public Sub MixInputIsOfferedInAddInputAndRefusedWhileNoEditionIsHeld()
        Dim f As New frmmain()
        f.Show()
        Try
            Assert.Contains("Mix", f.cmAddInput.Items.Cast(Of ToolStripItem)().Select(Function(i) i.Text))
            Dim ex As CALNERELException = Assert.Throws(Of CALNERELException)(Function() New MixInput(Guid.NewGuid))
            Assert.Equal(CALNERELError.FEATURE_NOT_SUPPORTED, ex.ErrorCode)
            Assert.Empty(AppState.Channels.Inputs)
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>
    ''' An input started behind its licence gate: its constructor runs on a bare object and is
    ''' refused at the gate (its base and fields are made by then); the caller then runs the
    ''' constructor's own steps after the gate.
    ''' </summary>
    Private Shared Function BehindGate(Of T As CallPanelBase)(ParamArray args As Object()) As T
        Dim input As T = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(T)), T)
        Dim ex As Exception = Assert.Throws(Of Reflection.TargetInvocationException)(Function() GetType(T).GetConstructors()(0).Invoke(input, args))
        Assert.Equal(CALNERELError.FEATURE_NOT_SUPPORTED, CType(ex.InnerException, CALNERELException).ErrorCode)
        Return input
    End Function

    Private Shared Function Member(ByVal type As Type, ByVal name As String) As Reflection.MemberInfo
        Return type.GetMember(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)(0)
    End Function

    ''' <summary>
    ''' A mix as Add Input makes it: its constructor's steps after the edition gate, then added.
    ''' </summary>
    Private Shared Function StartMix() As MixInput
        Dim mix As MixInput = BehindGate(Of MixInput)(Guid.NewGuid)
        AppState.Channels.CheckMixRoom()
        mix.AssignID(Guid.NewGuid)
        CType(Member(GetType(MixInput), "InitializeRendering"), Reflection.MethodInfo).Invoke(mix, Nothing)
        CType(Member(GetType(MixInput), "CreatePanel"), Reflection.MethodInfo).Invoke(mix, Nothing)
        AddHandler AppState.Channels.InputsChanged, CType([Delegate].CreateDelegate(GetType(InputSwitcher.ClickHandler), mix, CType(Member(GetType(MixInput), "OnInputsChanged"), Reflection.MethodInfo)), InputSwitcher.ClickHandler)
        CType(Member(GetType(CallPanelBase), "_VideoType"), Reflection.FieldInfo).SetValue(mix, VideoType.Mix)
        AppState.Channels.AddMix(mix)
        mix.RefreshTitle()
        AppState.Channels.AddInput(mix, True, True, True)
        Return mix
    End Function

    <Fact>
    Public Sub FirstMixIsTitledMix1AndItsPanelHoldsItsButtonsWhole()
        Dim f As New frmmain()
        f.Show()
        Try
            StartMix()
            Dim fade As Control = f.Controls.Find(MixInput.FadeButtonName, True).Single()
            Assert.Contains(fade.Parent.Parent.Controls.OfType(Of Label)(), Function(l) l.Text = "1 Mix1")
            Assert.InRange(fade.Bottom, 1, fade.Parent.Height)
            Assert.InRange(fade.Parent.Bottom, 1, fade.Parent.Parent.Height)
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Renders the sources and then the mix, frames times; the mix's picture.
    ''' </summary>
    Private Shared Function RenderMix(ByVal mix As MixInput, ByVal frames As Integer, ParamArray sources As CallPanelBase()) As Bitmap
        SyncLock AppState.Host
            For i As Integer = 1 To frames
                For Each source As CallPanelBase In sources
                    source.Render()
                Next
                mix.Render()
            Next
            Return mix.Texture.ToBitmap()
        End SyncLock
    End Function

    <Fact>
    Public Sub MixSlidesItsPreviewInOverItsOutputWithTheFadeButtonsEffectAndSwapsThem()
        Dim f As New frmmain()
        f.Show()
        Try
            AppState.Host.RenderPaused = True
            Dim red As New BlankSource(Guid.NewGuid) With {.Colour = Color.Red}
            Dim blue As New BlankSource(Guid.NewGuid) With {.Colour = Color.Blue}
            AppState.Channels.AddInput(red, False, True, True)
            AppState.Channels.AddInput(blue, False, True, True)
            Dim mix As MixInput = StartMix()
            Dim fade As Control = f.Controls.Find(MixInput.FadeButtonName, True).Single()
            Dim combos As ComboBox() = fade.Parent.Controls.OfType(Of ComboBox)().ToArray()
            WaitFor(Function() combos(1).Items.Count = 3)
            combos(0).SelectedItem = combos(0).Items.Cast(Of SourceDisplay)().Single(Function(s) s.Source Is red)
            combos(1).SelectedItem = combos(1).Items.Cast(Of SourceDisplay)().Single(Function(s) s.Source Is blue)
            fade.ContextMenuStrip.Items.Cast(Of ToolStripItem)().Single(Function(i) i.Text = "Slide").PerformClick()
            fade.ContextMenuStrip.Items.Cast(Of ToolStripItem)().Single(Function(i) i.Text = "1000 ms").PerformClick()
            CType(Member(GetType(Control), "OnMouseClick"), Reflection.MethodInfo).Invoke(fade, {New MouseEventArgs(MouseButtons.Left, 1, 10, 10, 0)})
            ' 25 frames a second over 1000 ms: 10.2 a frame, so the 13th frame draws at 122.4 of 255.
            Using frame As Bitmap = RenderMix(mix, 13, red, blue)
                Assert.Equal(Color.Blue.ToArgb(), frame.GetPixel(400, 540).ToArgb())
                Assert.Equal(Color.Red.ToArgb(), frame.GetPixel(1500, 540).ToArgb())
            End Using
            ' The 25th frame reaches 255: preview and output trade places.
            Using frame As Bitmap = RenderMix(mix, 13, red, blue)
                Assert.Equal(Color.Red.ToArgb(), frame.GetPixel(400, 540).ToArgb())
            End Using
            WaitFor(Function() CType(combos(1).SelectedItem, SourceDisplay).Source Is red)
            Assert.Same(blue, CType(combos(0).SelectedItem, SourceDisplay).Source)
        Finally
            f.Close()
        End Try
    End Sub

    ' NDI

    <Fact>
    Public Sub NdiSourceIsReceivedAndRecordedFromTheReceiver()
        Using sender As New NDIInterop.NDI.NDISender("HOST (Cam 1)") With {.SupportsRecording = True, .SupportsPTZ = True, .WebControl = "http://127.0.0.1/cam"}
            Dim source As New NDI.NDISource With {.Name = "HOST (Cam 1)"}
            Assert.Equal("HOST", source.MachineName)
            Assert.Equal("Cam 1", source.SourceName)
            Using receiver As New NDI.NDIReceiveEx(source, False)
                receiver.UpdateConfiguration()
                Assert.Equal("http://127.0.0.1/cam", receiver.WebURL)
                Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "ndi-" & Guid.NewGuid.ToString("N") & ".rec")
                receiver.StartStopRecording(True, file)
                Assert.True(receiver.IsRecording())
                sender.SendVideo(2, 1, {1, 2, 3, 255, 4, 5, 6, 255}, 10000000)
                sender.SendVideo(2, 1, {7, 8, 9, 255, 10, 11, 12, 255}, 25000000)
                Dim frame As NDIInterop.NDI.NDIFrame = receiver.CaptureVideo(1000)
                Assert.Equal(New Byte() {1, 2, 3, 255, 4, 5, 6, 255}, frame.Data)
                Assert.Equal(TimeSpan.FromSeconds(1.5), receiver.GetRecordingTime())
                Assert.Equal(file, receiver.GetRecordingFilename())
                receiver.StartStopRecording(False, Nothing)
                Assert.False(receiver.IsRecording())
                Assert.Equal(2 * (4 + 4 + 8 + 8), New IO.FileInfo(file).Length)
                IO.File.Delete(file)
                receiver.SetPosition(0.5F, -0.25F, 2, False, 0)
                Assert.Equal(0.5F, sender.Pan)
                Assert.Equal(2.0F, sender.Zoom)
                Assert.True(sender.AutoFocus)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub NdiReceiverRefusesAMissingSourceAndIgnoresPtzAndRecordingTheSourceLacks()
        Assert.Throws(Of NDI.NDIException)(Function() New NDI.NDIReceiveEx(New NDI.NDISource With {.Name = "NOHOST (None)"}, False))
        Using sender As New NDIInterop.NDI.NDISender("HOST (Plain)")
            Using receiver As New NDI.NDIReceiveEx(New NDI.NDISource With {.Name = "HOST (Plain)"}, False)
                receiver.UpdateConfiguration()
                receiver.PTZZoom(1)
                Assert.Equal(0.0F, sender.ZoomSpeed)
                Assert.Throws(Of NDI.NDIException)(Sub() receiver.StartStopRecording(True, Nothing))
                Assert.Equal(TimeSpan.Zero, receiver.GetRecordingTime())
                Assert.Null(receiver.CaptureVideo(10))
            End Using
        End Using
    End Sub

    ' Slides, borders

    <Fact>
    Public Sub BorderedImageSourceTakesAChangedDashPatternAndDrawsTheBorderIntoItsTexture()
        Dim f As New frmmain()
        f.Show()
        Try
            Dim border As New BorderedImageSource With {.BorderWidth = 4, .Colour = Color.Red}
            border.DashPattern = {2, 1}
            Assert.Equal(New Single() {2, 1}, border.DashPattern)
            border.Render()
            Assert.Equal(6, border.Texture.Width)
            Using frame As Bitmap = border.Texture.ToBitmap()
                Assert.Equal(Color.Red.ToArgb(), frame.GetPixel(0, 3).ToArgb())
            End Using
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub PhotoSlidesSortByNameWithNumbersByValue()
        Dim slides As New List(Of SlideBase) From {New PhotoSlide(0, "Photo 10.jpg"), New PhotoSlide(1, "photo 2.jpg"), New PhotoSlide(2, "Photo 1.jpg")}
        slides.Sort(New PhotoSlideComparer)
        Assert.Equal(New Integer() {2, 1, 0}, slides.Select(Function(s) s.OriginalIndex).ToArray())
        Assert.Equal(SlideBase.PREVIEW_WIDTH, slides(0).Preview.Width)
    End Sub

    ' Video call

    <Fact>
    Public Sub VideoCallIsOfferedInAddInputAndRefusedByTheCallLicenceWhileNoEditionIsHeld()
        Dim f As New frmmain()
        f.Show()
        Try
            Assert.Contains("Video Call", f.cmAddInput.Items.Cast(Of ToolStripItem)().Select(Function(i) i.Text))
            Dim ex As CALNERELException = Assert.Throws(Of CALNERELException)(Function() New VideoCall(Guid.NewGuid, "password1", "Output", 0, True, CallProfile.Menu(0), Nothing, False, False, 0, False))
            Assert.Equal(CALNERELError.FEATURE_NOT_SUPPORTED, ex.ErrorCode)
            Assert.Equal(0, AppHost.CallLicense.Count(True))
            Assert.False(Registration.IsRegistered)
            Assert.NotEqual(LicenseCheck.ComputeIlChecksum(), ConstantSource1388.GetValue())
            Assert.Empty(AppState.Channels.Inputs)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CallCarriesTheOutputPictureFromHostToGuestAndChatBack()
        Dim f As New frmmain()
        f.Show()
        Dim host As New PhoenixLibrary.WebRTCSession("callpass1", True, VideoCall.Host, Nothing)
        Dim guest As New PhoenixLibrary.WebRTCSession("callpass1", False, "Guest", Nothing)
        Try
            Dim output As New BlankSource(Guid.NewGuid) With {.Colour = Color.Red}
            AppState.Channels.AddInput(output, False, True, True)
            AppState.Channels.SetActive(output)
            WaitFor(Function() f.DisplayCanvas.Frame IsNot Nothing AndAlso f.DisplayCanvas.Frame.GetPixel(10, 10).ToArgb() = Color.Red.ToArgb())
            Dim renderer As New VideoCallRenderer("VP8", False, False)
            Dim received As PhoenixLibrary.WebRTCVideoSurface = Nothing
            AddHandler guest.FrameArrived, Sub(sender, e)
                                               If received Is Nothing Then received = renderer.Decode(e.Data)
                                           End Sub
            Dim chat As String = Nothing
            AddHandler host.TextArrived, Sub(sender, e) chat = e.Type & ":" & e.Text
            host.Instance.Connect()
            Assert.False(host.IsConnected)
            guest.Instance.Connect()
            Assert.True(host.IsConnected)
            Dim video As VideoCallVideo = VideoCallVideo.Create(host, "Output", CallProfile.Menu(0), "VP8")
            WaitFor(Function() received IsNot Nothing)
            Assert.Equal(CallProfile.Menu(0).Size, received.DisplaySize)
            Dim plane As PhoenixLibrary.WebRTCVideoPlane = received.Lock().Planes(0)
            Assert.Equal(New Byte() {0, 0, 255}, {Runtime.InteropServices.Marshal.ReadByte(plane.Data, 0), Runtime.InteropServices.Marshal.ReadByte(plane.Data, 1), Runtime.InteropServices.Marshal.ReadByte(plane.Data, 2)})
            received.Unlock()
            Dim ui As New CallUI
            AddHandler ui.ChatSendText, Sub(sender, e) guest.WriteText(e.Type, e.Text)
            ui.Chat.Text = "hello"
            ui.SendChat()
            Assert.Equal("chat:Host|hello", chat)
            VideoCallVideo.DisconnectOutput(host)
            Dim frames As Long = host.Instance.VideoSendStatistics.FramesSamples
            Thread.Sleep(200)
            Assert.Equal(frames, host.Instance.VideoSendStatistics.FramesSamples)
        Finally
            host.Dispose()
            guest.Dispose()
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CallWorkQueueGoesOnAfterAStepThatThrows()
        Dim done As Boolean = False
        BackgroundWorkQueue.Enqueue(Sub(state) Throw New InvalidOperationException())
        BackgroundWorkQueue.Enqueue(Sub(state) done = True)
        WaitFor(Function() done)
        Assert.True(done)
    End Sub

    ''' <summary>
    ''' One end of a call as the program makes it, the output's picture sent: its constructor's steps
    ''' after the seat, registration and checksum gates, then added.
    ''' </summary>
    Private Shared Function StartCall(ByVal password As String, ByVal host As Boolean) As VideoCall
        Dim settings As Object() = {password, "Output", 0, host, CallProfile.Menu(0), If(host, VideoCall.Host, "Guest"), False, False, 0, False}
        Dim c As VideoCall = BehindGate(Of VideoCall)(New Object() {Guid.NewGuid}.Concat(settings).ToArray())
        c.AssignID(Guid.NewGuid)
        CType(Member(GetType(VideoCall), "Call_Init"), Reflection.MethodInfo).Invoke(c, settings)
        CType(Member(GetType(VideoCall), "SetupAdditionalMenuOptions"), Reflection.MethodInfo).Invoke(c, Nothing)
        c.RefreshTitle()
        AppState.Channels.AddInput(c, False, True, True)
        Return c
    End Function

    <Fact>
    Public Sub CallGetsItsShortLinkAndServerListFromTheCallServer()
        Dim f As New frmmain()
        f.Show()
        Dim saved As String = Global.My.MySettings.Default.CallServerHost
        Using server As New StreamingServices.CallService
            Try
                Global.My.MySettings.Default.CallServerHost = server.Address
                Dim host As VideoCall = StartCall("linkpass1", True)
                Assert.True(StartCall("linkpass1", False).Session.IsConnected)
                Dim link As String = VideoCall.GenerateLink(host.CallPassword)
                Assert.StartsWith(server.Address & "/", link)
                Assert.Contains("Call linkpass1", New Net.WebClient().DownloadString(link))
                Dim servers As PhoenixLibrary.WebRTCServer() = host.GetServers()
                Assert.Equal({"turn:127.0.0.1:3478?transport=udp", "stun:127.0.0.1:10349"}, servers.Select(Function(s) s.Server))
                Assert.Equal({"vmixclient-" & VideoCall.GetServerKey(), Nothing}, servers.Select(Function(s) s.Username))
                ' Direct connections only: the first server alone, as STUN.
                Dim advanced As ToolStripMenuItem = host.ContextMenuStrip.Items.OfType(Of ToolStripMenuItem)().Single(Function(i) i.Text = "Advanced Settings")
                advanced.DropDownItems.Cast(Of ToolStripItem)().Single(Function(i) i.Text = "Allow only direct peer to peer connections").PerformClick()
                Assert.Equal("stun:127.0.0.1:3478", host.GetServers().Single().Server)
            Finally
                Global.My.MySettings.Default.CallServerHost = saved
                f.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub CallShowsItsStatusLineInTheCallManagerAfterAFewFrames()
        Dim f As New frmmain()
        f.Show()
        Try
            Dim output As New BlankSource(Guid.NewGuid) With {.Colour = Color.Red}
            AppState.Channels.AddInput(output, False, True, True)
            AppState.Channels.SetActive(output)
            Dim host As VideoCall = StartCall("statuspass1", True)
            StartCall("statuspass1", False)
            host.ShowUserInterface()
            Dim ui As CallUI = UIHost.Forms.CallManager.Controls.OfType(Of CallUI)().Single()
            Dim line As UIVideoCallStatus = Nothing
            WaitFor(Function()
                        line = ui.Controls.OfType(Of UIVideoCallStatus)().FirstOrDefault(Function(l) l.Tag Is host)
                        Return line IsNot Nothing AndAlso line.LoadingDetails.Text <> ""
                    End Function)
            Assert.Matches("^320x180 \d+ kbps \d+ fps 0 ms$", line.LoadingDetails.Text)
            Assert.Equal("Call statuspass1 - Guest (statuspass1)", line.BackTitle.Text)
            Assert.Equal(Color.DarkGreen, line.BackTitle.BackColor)
            Assert.Equal(2, ui.Controls.OfType(Of UIVideoCallStatus)().Count())
        Finally
            f.Close()
        End Try
    End Sub

End Class
