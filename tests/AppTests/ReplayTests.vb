Imports System.IO
Imports System.Threading
Imports calneRel.Replay

Public Class ReplayTests

    Private Shared Sub WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 10)
        Dim until As DateTime = DateTime.Now.AddSeconds(seconds)
        While Not condition() AndAlso DateTime.Now < until
            Application.DoEvents()
            Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>
    ''' A new session folder at 720x480, 25 frames a second, recording the input as camera 1; out of
    ''' live mode, so the channels show recorded frames only.
    ''' </summary>
    Private Shared Function NewSession(ByVal camera As CallPanelBase) As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "replay-" & Guid.NewGuid().ToString("N"))
        Dim session As New RecordingSession(RecordingSession.GetSettingsPath(folder), New Size(720, 480), calneRel.FieldOrder.Progressive, 400000, 100, ReplayFileFormat.VMXAVI)
        If camera IsNot Nothing Then
            session(0).SourceName = camera.DisplayTitle
            session(0).SourceId = camera.ID.ToString()
        End If
        session.LiveMode = False
        session.Save()
        Return folder
    End Function

    Private Shared Function AddBlank(ByVal colour As Color) As CallPanelBase
        Dim input As New BlankSource(Guid.NewGuid) With {.Colour = colour}
        AppState.Channels.AddInput(input, False, True, True)
        Return input
    End Function

    <Fact>
    Public Sub InstantReplayOpensTheSessionAsAnInputWithItsPanel()
        Dim f As New frmmain()
        f.Show()
        Try
            Dim folder As String = NewSession(Nothing)
            Dim replay As ReplayInput = AppHost.OpenReplay(folder)
            Assert.Contains(replay, AppState.Channels.Inputs)
            Assert.Same(replay, ReplayInput.GetActiveInstance())
            Assert.True(File.Exists(Path.Combine(folder, "replay.xml")))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CameraFramesRecordedAndAnEventMarkedInAndOutAreSavedWithTheSession()
        Dim f As New frmmain()
        f.Show()
        Try
            Dim camera As CallPanelBase = AddBlank(Color.Red)
            Dim folder As String = NewSession(camera)
            Dim replay As ReplayInput = AppHost.OpenReplay(folder)
            replay.StartRecording()
            Assert.True(replay.IsRecording())
            Thread.Sleep(1000)
            replay.MarkIn(True)
            Thread.Sleep(1000)
            replay.MarkOut()
            replay.StopRecording()
            Assert.False(replay.IsRecording())

            Dim session As New RecordingSession(RecordingSession.GetSettingsPath(folder), False)
            Assert.Equal(1, session(0).b)
            Dim frames As CachedSegment = CachedSegment.Load(session(0).d(0).b(False))
            Assert.True(frames.d >= 10, "frames recorded: " & frames.d)
            Dim clips As ChannelInfo() = session.Events.GetAll(0)
            Assert.Single(clips)
            Assert.True(clips(0).InPoint >= frames.c(0).a AndAlso clips(0).OutPoint > clips(0).InPoint, clips(0).InPoint & "-" & clips(0).OutPoint)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ASecondReplaySessionIsRefusedWhileOneIsOpen()
        Dim f As New frmmain()
        f.Show()
        Try
            Dim first As ReplayInput = AppHost.OpenReplay(NewSession(Nothing))
            Dim count As Integer = AppState.Channels.Inputs.Length
            Assert.Throws(Of calneRel.CALNERELException)(Sub() AppHost.OpenReplay(NewSession(Nothing)))
            Assert.Equal(count, AppState.Channels.Inputs.Length)
            Assert.Same(first, ReplayInput.GetActiveInstance())
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The name of the colour at the middle of the input's picture (a replay channel's output
    ''' texture): Red or Blue where it is one of them after the trip through the recorded frames,
    ''' else its own name.
    ''' </summary>
    Private Shared Function Shown(ByVal replay As CallPanelBase) As String
        Dim pixel As Color
        Using frame As Bitmap = replay.Texture.ToBitmap()
            pixel = frame.GetPixel(frame.Width \ 2, frame.Height \ 2)
        End Using
        For Each colour As Color In {Color.Red, Color.Blue}
            If Math.Abs(CInt(pixel.R) - colour.R) <= 8 AndAlso Math.Abs(CInt(pixel.G) - colour.G) <= 8 AndAlso Math.Abs(CInt(pixel.B) - colour.B) <= 8 Then Return colour.Name
        Next
        Return pixel.Name
    End Function

    ''' <summary>
    ''' The colours the input shows from now until stopAt has shown or seconds have passed, each
    ''' once in the order they came.
    ''' </summary>
    Private Shared Function ColoursShown(ByVal replay As CallPanelBase, ByVal stopAt As String, ByVal seconds As Integer) As List(Of String)
        Dim seen As New List(Of String)
        Dim until As DateTime = DateTime.Now.AddSeconds(seconds)
        While DateTime.Now < until AndAlso Not seen.Contains(stopAt)
            Dim colour As String = Shown(replay)
            If seen.Count = 0 OrElse seen(seen.Count - 1) <> colour Then seen.Add(colour)
            Application.DoEvents()
            Thread.Sleep(10)
        End While
        Return seen
    End Function

    ''' <summary>
    ''' A replay input recording the camera for one second of red and one of blue, with an event
    ''' marked in after the first half second of red and out at the end.
    ''' </summary>
    Private Shared Function RecordRedThenBlue(ByVal camera As CallPanelBase) As ReplayInput
        Dim replay As ReplayInput = AppHost.OpenReplay(NewSession(camera))
        replay.StartRecording()
        Thread.Sleep(500)
        replay.MarkIn(True)
        Thread.Sleep(1000)
        camera.Colour = Color.Blue
        Thread.Sleep(1000)
        replay.MarkOut()
        replay.StopRecording()
        Return replay
    End Function

    <Fact>
    Public Sub AnEventMarkedInAndOutPlaysBackOnChannelAWithTheFramesRecorded()
        Dim f As New frmmain()
        f.Show()
        Try
            Dim replay As ReplayInput = RecordRedThenBlue(AddBlank(Color.Red))
            Assert.True(replay.ExecuteShortcutAction(ShortcutFunction.ReplayPlayLastEvent, "", ReplayChannelType.Current))
            Dim seen As List(Of String) = ColoursShown(replay, "Blue", 10)
            Dim text As String = String.Join(",", seen)
            Assert.True(seen.Contains("Red") AndAlso seen.Contains("Blue"), text)
            Assert.True(seen.IndexOf("Red") = seen.IndexOf("Blue") - 1, text)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub TheSpeedSetIsTheSpeedTheEventPlaysAtAndJumpingBackFramesShowsTheEarlierFrame()
        Dim f As New frmmain()
        f.Show()
        Try
            Dim replay As ReplayInput = RecordRedThenBlue(AddBlank(Color.Red))
            Assert.True(replay.ExecuteShortcutAction(ShortcutFunction.ReplaySetSpeed, "0.5", ReplayChannelType.Current))
            Assert.Equal(0.5, replay.Channel.Speed)
            replay.ExecuteShortcutAction(ShortcutFunction.ReplayPlayLastEvent, "", ReplayChannelType.Current)
            ColoursShown(replay, "Red", 10)
            Dim clock As Stopwatch = Stopwatch.StartNew()
            Assert.Contains("Blue", ColoursShown(replay, "Blue", 10))
            ' About a second of red was recorded in the event: at half speed it shows for two.
            Assert.True(clock.Elapsed.TotalSeconds > 1.5, clock.Elapsed.ToString())

            ' Twenty frames back from the first blue ones is red, and twenty on from there blue again.
            replay.ExecuteShortcutAction(ShortcutFunction.ReplayJumpFrames, "-=20", ReplayChannelType.Current)
            Assert.Contains("Red", ColoursShown(replay, "Red", 5))
            Assert.False(replay.Channel.Playing)
            replay.ExecuteShortcutAction(ShortcutFunction.ReplayJumpFrames, "+=20", ReplayChannelType.Current)
            Assert.Contains("Blue", ColoursShown(replay, "Blue", 5))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ChannelBHasItsOwnInputThatPlaysTheEventInModeB()
        Dim f As New frmmain()
        f.Show()
        Try
            Dim replay As ReplayInput = RecordRedThenBlue(AddBlank(Color.Red))
            Dim b As ReplayPreviewInput = ReplayPreviewInput.GetCurrent()
            Assert.Contains(b, AppState.Channels.Inputs)
            Assert.Equal(replay.Title & " - B", b.DisplayTitle)

            replay.ExecuteShortcutAction(ShortcutFunction.ReplaySelectChannelB, "", ReplayChannelType.Current)
            replay.ExecuteShortcutAction(ShortcutFunction.ReplayPlayLastEvent, "", ReplayChannelType.B)
            Dim seen As List(Of String) = ColoursShown(b, "Blue", 10)
            Dim text As String = String.Join(",", seen)
            Assert.True(seen.Contains("Red") AndAlso seen.IndexOf("Red") = seen.IndexOf("Blue") - 1, text)
        Finally
            f.Close()
        End Try
    End Sub

End Class
