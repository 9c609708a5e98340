Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports zaldeTix

''' <summary>
''' The SRT and program sound tests' set-up.
''' </summary>
Public MustInherit Class ProgramOutputTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit creates a new instance for each test, so each test gets its own window and its own
    ''' settings file path.
    ''' </summary>
    Protected ReadOnly _form As frmmain
    Protected ReadOnly _file As String = IO.Path.Combine(IO.Path.GetTempPath(), "srt-" & Guid.NewGuid().ToString("N") & ".xml")

    ''' <summary>
    ''' The main window started over a fresh settings store and a small program output. SRT
    ''' listeners bind 127.0.0.1 only, here and for the rest of the run.
    ''' </summary>
    Public Sub New()
        SrtManager.ListenAddress = IPAddress.Loopback
        AppState.StreamSettings = New StreamSettingsStore(_file)
        ' A 64x36 program at 25 fps with 48000 Hz stereo audio. One frame of audio is 48000 \ 25 =
        ' 1920 samples.
        AppState.Renderer = New ProgramRenderer(New Size(64, 36), 25, 48000, 2)
        _form = New frmmain()
        AppHost.MainForm = _form
        _form.Show()
        ' Lets the new window process its pending messages before a test touches it.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The window is closed before the shared state it uses is cleared and its settings file is
    ''' deleted.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        _form.Close()
        AppHost.MainForm = Nothing
        AppState.StreamSettings = Nothing
        AppState.Renderer = Nothing
        IO.File.Delete(_file)
    End Sub

    ''' <summary>
    ''' Binding port 0 makes the system choose a free port. The listener is stopped at once so the
    ''' test can bind that port itself.
    ''' </summary>
    Protected Shared Function FreePort() As Integer
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim port As Integer = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Return port
    End Function

End Class

Public Class SrtTests
    Inherits ProgramOutputTests

    ''' <summary>
    ''' Reads slot 0's setting, switches it to Caller mode with the given host and port, and writes
    ''' it back so the store keeps the change.
    ''' </summary>
    Private Shared Sub SetCaller(host As String, port As Integer)
        Dim s As SettingItem = AppState.StreamSettings.GetStreamSetting(0)
        s.Type = SRTType.Caller
        s.Hostname = host
        s.Port = port
        AppState.StreamSettings.SetStreamSetting(s)
    End Sub

    ''' <summary>
    ''' Polls for up to 15 seconds, pumping messages. It returns silently on timeout, so callers
    ''' assert afterwards to get a message.
    ''' </summary>
    Private Shared Sub WaitFor(condition As Func(Of Boolean))
        Dim until As DateTime = DateTime.Now.AddSeconds(15)
        While Not condition() AndAlso DateTime.Now < until
            Application.DoEvents()
            Thread.Sleep(20)
        End While
    End Sub

    <Fact>
    Public Sub OutputIsReceivedOnLoopbackWithFramesAndAudio()
        Dim port As Integer = FreePort()
        ' The program output shows a red input; an SRT input of the program listens for it.
        Dim red As New TitledSource(Guid.NewGuid, Color.Red, False, False)
        AppState.Channels.AddInput(red, False, False, False)
        AppState.Channels.SetActive(red)
        Dim input As New SrtInput(Guid.NewGuid, calneRel.StreamType.SRTListener, "", port, 200, 0, "", 0, "", False)
        AppState.Channels.AddInput(input, True, True, True)
        ' The number 2 follows from the red input being added first.
        Assert.Equal("2 SRT  " & port, input.DisplayTitleAndNumber)
        ' GetInputs lists only the SRT input; the red titled source is not among them.
        Assert.Same(input, AppState.Channel.GetInputs().Single())
        ' Output slot 0 calls the same port the input listens on, so the program receives its own
        ' output over loopback.
        SetCaller("localhost", port)

        ' The "SRT" menu of the output settings offers the slot; clicking it starts it.
        _form.cmOutputSettings.Show(_form, Point.Empty)
        Dim entry As ToolStripItem = _form.SRTToolStripMenuItem.DropDownItems(0)
        Assert.Equal("1 Caller localhost:" & port & " (Disabled)", entry.Text)
        _form.cmOutputSettings.Close()
        AppState.Channel.OnMenuClick(CType(entry, ToolStripMenuItem))

        ' Waits for 5 frames and 48000 \ 25 * 5 = 9600 samples, that is five frames' worth of
        ' audio.
        WaitFor(Function() input.FramesPresented >= 5 AndAlso input.Audio.SampleTime >= 48000 \ 25 * 5)
        Assert.True(input.FramesPresented >= 5, "frames: " & input.FramesPresented)
        Assert.True(input.Audio.SampleTime >= 48000 \ 25 * 5, "samples: " & input.Audio.SampleTime)
        Assert.Equal(New Size(64, 36), input.Size)
        Assert.Equal(64, input.Width)
        Assert.StartsWith("64x36 25.00 fps", input.StatusText)
        ' Red comes back through NV12 as red.
        Dim pixel As Color
        SyncLock AppState.Host
            Using frame As Bitmap = input.Texture.ToBitmap()
                ' (32,18) is the centre of the 64x36 frame.
                pixel = frame.GetPixel(32, 18)
            End Using
        End SyncLock
        ' The colour is checked with margins, not exact values, because it passes through NV12.
        Assert.True(pixel.R > 240 AndAlso pixel.G < 16 AndAlso pixel.B < 16, pixel.ToString())
        Assert.Equal(SRTStatus.EnabledAndConnected, AppState.Channel.GetStatus())
        Assert.True(AppState.StreamSettings.GetStreamSetting(0).IsEnabled)
        ' The status button turns DarkRed once connected. It updates later, so the test waits.
        WaitFor(Function() _form.pctSRT.BackColor = Color.DarkRed)
        Assert.True(_form.pctSRT.Visible)
        Assert.Equal(Color.DarkRed, _form.pctSRT.BackColor)

        ' Toggling an enabled slot turns it off and removes its output entry.
        AppState.Channel.ToggleSession(0)
        Assert.Equal(SRTStatus.Disabled, AppState.Channel.GetStatus())
        Assert.Null(AppState.Channel.GetOutputs()(0))
        WaitFor(Function() Not _form.pctSRT.Visible)
        Assert.False(_form.pctSRT.Visible)
        ' Removing the input leaves the channel empty for the tests that follow.
        AppState.Channels.RemoveInput(input)
        Assert.Empty(AppState.Channel.GetInputs())
    End Sub

    <Fact>
    Public Sub AddInputMakesAnSrtListenerWithTheSlotDefaults()
        ' Single fails unless the Add Input menu holds exactly one "SRT" item.
        _form.cmAddInput.Items.OfType(Of ToolStripItem)().Single(Function(item) item.Text = "SRT").PerformClick()
        Dim input As SrtInput = CType(AppState.Channel.GetInputs().Single(), SrtInput)
        Assert.Same(input, AppState.Channels.Preview)
        Assert.Equal(calneRel.StreamType.SRTListener, input.StreamType)
        ' A new SRT listener defaults to port 9000, latency 1000 and key length 16.
        Assert.Equal(9000, input.Port)
        Assert.Equal(1000, input.Latency)
        Assert.Equal(16, input.KeyLength)
        Assert.Equal("", input.SRTHostname)
        AppState.Channels.RemoveInput(input)
    End Sub

    <Fact>
    Public Sub TwoSrtInputsWithOutputSlotOneEnabledGetThreeDistinctPorts()
        ' Slot 0 is enabled first so its port is in use. The two new inputs must choose ports that
        ' differ from it and from each other: three distinct values.
        AppState.Channel.SetEnabled(0, True)
        Dim add As ToolStripItem = _form.cmAddInput.Items.OfType(Of ToolStripItem)().Single(Function(item) item.Text = "SRT")
        add.PerformClick()
        add.PerformClick()
        Dim inputs As SrtInput() = AppState.Channel.GetInputs().Cast(Of SrtInput).ToArray()
        Dim ports As Integer() = inputs.Select(Function(i) i.Port).Concat({AppState.StreamSettings.GetStreamSetting(0).Port}).ToArray()
        Assert.Equal(3, ports.Distinct().Count())
        Array.ForEach(inputs, Sub(i) AppState.Channels.RemoveInput(i))
        AppState.Channel.SetEnabled(0, False)
    End Sub

    <Fact>
    Public Sub SrtInputWithoutLatencyIsRefusedBeforeItListens()
        ' A latency of 0 is refused in the constructor with INVALID_LATENCY, and no input is
        ' added.
        Dim ex As CALNERELException = Assert.Throws(Of CALNERELException)(Function() New SrtInput(Guid.NewGuid, calneRel.StreamType.SRTListener, "", FreePort(), 0, 0, "", 0, "", False))
        Assert.Equal(CALNERELError.INVALID_LATENCY, ex.ErrorCode)
        Assert.Empty(AppState.Channel.GetInputs())
    End Sub

    <Fact>
    Public Sub StatisticsOfAnOutputAreReadBack()
        Dim port As Integer = FreePort()
        ' A separate listener receives the output; Using closes it at the end.
        Using receiver As SRTSendReceive = SRT.CreateInstance(SRTConnectionType.Listener, New IPEndPoint(IPAddress.Loopback, port), Nothing, 200, "", 0, "", True, 0, Nothing)
            SetCaller("127.0.0.1", port)
            AppState.Channel.SetEnabled(0, True)
            Dim output As IStatisticsSource = AppState.Channel.GetOutputs()(0)
            Assert.Equal("Out1", output.GetName())
            WaitFor(Function() output.GetStatistics(False).pktSentTotal > 50)
            ' Passing True returns the statistics and restarts the interval counters.
            Dim stats As SRT.SRT_TRACEBSTATS = output.GetStatistics(True)
            Assert.True(stats.pktSentTotal > 50, "pktSentTotal " & stats.pktSentTotal)
            ' The byte total must be at least 188 times the packet total.
            Assert.True(stats.byteSentTotal >= CULng(stats.pktSentTotal) * 188UL, "byteSentTotal " & stats.byteSentTotal)
            ' Reset starts the interval counters again; the totals stay.
            Dim after As SRT.SRT_TRACEBSTATS = output.GetStatistics(False)
            Assert.True(after.pktSent < stats.pktSent, "pktSent " & after.pktSent & " " & stats.pktSent)
            Assert.True(after.pktSentTotal >= stats.pktSentTotal, "pktSentTotal " & after.pktSentTotal)
            AppState.Channel.SetEnabled(0, False)
        End Using
    End Sub

    <Fact>
    Public Sub QualityDialogKeepsItsValues()
        ' Records the codec and bitrates the dialog shows each time it opens.
        Dim shown As New List(Of String)
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 100}
        Dim answer As Boolean = True
        ' The timer ticks inside the modal dialog's own loop. On the first open it saves HEVC,
        ' 6000 and 192. On the second it only records the values and cancels.
        AddHandler timer.Tick, Sub()
                                   Dim f As frmSRTQuality = Application.OpenForms.OfType(Of frmSRTQuality)().FirstOrDefault()
                                   If f Is Nothing Then Return
                                   shown.Add(f.VideoCodecComboBox.SelectedItem.ToString() & " " & f.VideoBitrateTextBox.Text & " " & f.AudioBitrateTextBox.Text)
                                   If answer Then
                                       f.VideoCodecComboBox.SelectedItem = SRTVideoCodec.HEVC
                                       f.VideoBitrateTextBox.Text = "6000"
                                       f.AudioBitrateTextBox.Text = "192"
                                       f.SaveButton.PerformClick()
                                   Else
                                       f.CancelButton.PerformClick()
                                   End If
                               End Sub
        ' The status button shows while the output is on (here a caller waiting for its peer).
        SetCaller("127.0.0.1", FreePort())
        AppState.Channel.SetEnabled(0, True)
        Application.DoEvents()
        timer.Start()
        ' PerformClick returns only after the modal dialog closes. The flag is then switched so
        ' the second open cancels.
        _form.pctSRT.PerformClick()
        answer = False
        _form.pctSRT.PerformClick()
        timer.Stop()

        ' The first open shows the defaults; the second shows the saved values, proving the save
        ' took effect.
        Assert.Equal({"H264 4000 128", "HEVC 6000 192"}, shown.ToArray())
        ' A new store reads the file from disk. Bitrates entered in thousands are stored as bits
        ' per second: 6000 becomes 6000000 and 192 becomes 192000.
        Dim item As SettingItem = New StreamSettingsStore(_file).GetStreamSetting(0)
        Assert.Equal(SRTVideoCodec.HEVC, item.VideoCodec)
        Assert.Equal(6000000, item.VideoBandwidth)
        Assert.Equal(192000, item.AudioBandwidth)
        ' The running session picks up the new codec as well.
        Assert.Equal(TSCodec.HEVC, AppState.Channel.GetSession(0).Settings.VideoCodec)
        AppState.Channel.SetEnabled(0, False)
    End Sub

    <Fact>
    Public Sub WrongAddressIsRefusedAndNotStored()
        ' "12345" is refused as a hostname. "::1" passes that check, but enabling still throws
        ' VCException. Neither attempt leaves the slot enabled.
        SetCaller("12345", 9000)
        Dim ex As CALNERELException = Assert.Throws(Of CALNERELException)(Sub() AppState.Channel.SetEnabled(0, True))
        Assert.Equal(CALNERELError.INVALID_HOSTNAME, ex.ErrorCode)
        SetCaller("::1", 9000)
        Assert.Throws(Of VCException)(Sub() AppState.Channel.SetEnabled(0, True))
        Assert.False(AppState.StreamSettings.GetStreamSetting(0).IsEnabled)
        Assert.Equal(SRTStatus.Disabled, AppState.Channel.GetStatus())
    End Sub

End Class
