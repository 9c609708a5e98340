Imports System.IO
Imports System.Runtime.InteropServices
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
    ''' A new session folder at 720x480, 25 frames a second, recording the input as camera 1 (and
    ''' second, when given, as camera 2); out of live mode, so the channels show recorded frames only.
    ''' </summary>
    Private Shared Function NewSession(ByVal camera As CallPanelBase, Optional ByVal second As CallPanelBase = Nothing) As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "replay-" & Guid.NewGuid().ToString("N"))
        Dim session As New RecordingSession(RecordingSession.GetSettingsPath(folder), New Size(720, 480), calneRel.FieldOrder.Progressive, 400000, 100, ReplayFileFormat.VMXAVI)
        If camera IsNot Nothing Then
            session(0).SourceName = camera.DisplayTitle
            session(0).SourceId = camera.ID.ToString()
        End If
        If second IsNot Nothing Then
            session(1).SourceName = second.DisplayTitle
            session(1).SourceId = second.ID.ToString()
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
            Assert.Equal(1, session(0).Count)
            Dim frames As CachedSegment = CachedSegment.Load(session(0).GetAt(0).IndexPath(False))
            Assert.True(frames.Count >= 10, "frames recorded: " & frames.Count)
            Dim clips As ChannelInfo() = session.Events.GetAll(0)
            Assert.Single(clips)
            Assert.True(clips(0).InPoint >= frames.Entries(0).Timestamp AndAlso clips(0).OutPoint > clips(0).InPoint, clips(0).InPoint & "-" & clips(0).OutPoint)
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>
    ''' A new session's first recording stays live past the recorder's reset of its channels, so the
    ''' last two seconds marked end at the newest frame rather than at the first.
    ''' </summary>
    <Fact>
    Public Sub MarksInANewSessionsFirstRecordingLandWhereTheyWerePressed()
        Dim f As New frmmain()
        f.Show()
        Try
            Dim folder As String = NewSession(AddBlank(Color.Red))
            Dim replay As ReplayInput = AppHost.OpenReplay(folder)
            replay.StartRecording()
            WaitFor(Function() False, 4)
            replay.ExecuteShortcutAction(ShortcutFunction.ReplayMarkInOut, "2", ReplayChannelType.Current)
            replay.StopRecording()
            Dim clip As ChannelInfo = New RecordingSession(RecordingSession.GetSettingsPath(folder), False).Events.GetAll(0).Single()
            Assert.True(clip.InPoint >= 10000000L AndAlso clip.OutPoint - clip.InPoint = 20000000L, clip.InPoint & "-" & clip.OutPoint)
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Configure's Delete All, as its dialog calls back into the input once confirmed: the
    ''' segment files and the events go, the list names stay.
    ''' </summary>
    <Fact>
    Public Sub DeleteAllLeavesNoSegmentFileAndNoEventAndKeepsTheListNames()
        Dim f As New frmmain()
        f.Show()
        Try
            Dim folder As String = NewSession(AddBlank(Color.Red))
            Dim stored As New RecordingSession(RecordingSession.GetSettingsPath(folder), False)
            stored.Events(0) = "Goals"
            stored.Save()
            Dim replay As ReplayInput = AppHost.OpenReplay(folder)
            replay.StartRecording()
            Thread.Sleep(1000)
            replay.MarkIn(True)
            Thread.Sleep(500)
            replay.MarkOut()
            Dim recorded As String() = Directory.GetFiles(folder, "cam*")
            Assert.NotEmpty(recorded)

            DirectCast([Delegate].CreateDelegate(GetType(ThreadStart), replay, "DeleteAll"), ThreadStart)()
            Assert.Empty(recorded.Where(AddressOf File.Exists))
            Dim session As New RecordingSession(RecordingSession.GetSettingsPath(folder), False)
            Assert.Equal(0, session(0).Count)
            Assert.Empty(session.Events.GetAll(0))
            Assert.Equal("Goals", session.Events(0))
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
    ''' The replay panel of the open session, docked in the main window or in its own window.
    ''' </summary>
    Private Shared Function FindPanel(ByVal root As Control) As ReplayControl
        If TypeOf root Is ReplayControl Then Return DirectCast(root, ReplayControl)
        For Each child As Control In root.Controls
            Dim found As ReplayControl = FindPanel(child)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Puts events of one second at the given seconds into a list of the session stored in folder.
    ''' </summary>
    Private Shared Sub AddEvents(ByVal folder As String, ByVal list As Integer, ParamArray seconds As Integer())
        Dim session As New RecordingSession(RecordingSession.GetSettingsPath(folder), False)
        For Each second As Integer In seconds
            session.Events.Add(list, New ChannelInfo With {.InPoint = second * 10000000L, .OutPoint = (second + 1) * 10000000L}, False)
        Next
        session.Save()
    End Sub

    ''' <summary>
    ''' The in points (in seconds) of the events the panel's list shows.
    ''' </summary>
    Private Shared Function Rows(ByVal panel As ReplayControl) As Long()
        Return panel.ChannelList.Items.Cast(Of ListViewItem).Select(Function(x) DirectCast(x.Tag, ChannelInfo).InPoint \ 10000000L).ToArray()
    End Function

    Private Shared Sub SelectRows(ByVal panel As ReplayControl, ParamArray rows As Integer())
        panel.ChannelList.SelectedItems.Clear()
        For Each row As Integer In rows
            panel.ChannelList.Items(row).Selected = True
        Next
    End Sub

    <Fact>
    Public Sub EventsCopiedMovedAndCutThroughTheListMenus()
        Dim f As New frmmain()
        f.Show()
        Try
            Dim folder As String = NewSession(Nothing)
            AddEvents(folder, 0, 10, 20, 30)
            AppHost.OpenReplay(folder)
            Dim panel As ReplayControl = FindPanel(f)
            Assert.Equal({10L, 20L, 30L}, Rows(panel))

            SelectRows(panel, 0)
            panel.CopyToMenuItem.DropDownItems(1).PerformClick()
            SelectRows(panel, 1)
            panel.MoveToMenuItem.DropDownItems(1).PerformClick()
            SelectRows(panel, 1)
            panel.ExitMenuItem.PerformClick()
            Assert.Equal({10L}, Rows(panel))

            panel.SelectIndex(1, True)
            Assert.Equal({10L, 20L}, Rows(panel))
        Finally
            f.Close()
        End Try
    End Sub

    Private Shared Function Ids(ByVal panel As ReplayControl) As Integer()
        Return panel.ChannelList.Items.Cast(Of ListViewItem).Select(Function(x) DirectCast(x.Tag, ChannelInfo).Id).ToArray()
    End Function

    <Fact>
    Public Sub CopyToAndDuplicateKeepTheOriginalAndGiveTheCopyItsOwnIdAtItsInPoint()
        Dim f As New frmmain()
        f.Show()
        Try
            Dim folder As String = NewSession(Nothing)
            AddEvents(folder, 0, 10, 20, 30)
            AddEvents(folder, 1, 5, 25)
            AppHost.OpenReplay(folder)
            Dim panel As ReplayControl = FindPanel(f)
            Dim original As Integer() = Ids(panel)

            SelectRows(panel, 1)
            panel.CopyToMenuItem.DropDownItems(1).PerformClick()
            SelectRows(panel, 0)
            panel.HelpMenuItem.PerformClick()
            Assert.Equal({10L, 10L, 20L, 30L}, Rows(panel))
            Assert.Equal(original, Ids(panel).Where(Function(x) original.Contains(x)).ToArray())
            Dim duplicate As Integer = Ids(panel).Single(Function(x) Not original.Contains(x))

            panel.SelectIndex(1, True)
            Assert.Equal({5L, 20L, 25L}, Rows(panel))
            Dim copy As Integer = Ids(panel)(1)
            Assert.DoesNotContain(copy, original)
            Assert.NotEqual(duplicate, copy)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub PasteGoesAfterTheSelectedEventAndPasteBeforeInFrontOfIt()
        Dim f As New frmmain()
        f.Show()
        Try
            Dim folder As String = NewSession(Nothing)
            AddEvents(folder, 0, 10)
            AddEvents(folder, 1, 5, 25)
            AppHost.OpenReplay(folder)
            Dim panel As ReplayControl = FindPanel(f)
            SelectRows(panel, 0)
            panel.ExportMenuItem.PerformClick()

            panel.SelectIndex(1, True)
            SelectRows(panel, 0)
            panel.PrintMenuItem.PerformClick()
            Assert.Equal({5L, 10L, 25L}, Rows(panel))
            SelectRows(panel, 0)
            panel.AboutMenuItem.PerformClick()
            Assert.Equal({10L, 5L, 10L, 25L}, Rows(panel))

            panel.SelectIndex(0, True)
            Assert.Equal({10L}, Rows(panel))
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The session's list names label the 20 list buttons and the Copy To and Move To menus, and
    ''' list 20 keeps its events in the session; with sorting off, a moved event goes to the end of
    ''' its new list.
    ''' </summary>
    <Fact>
    Public Sub TheTwentyListsShowTheirNamesAndKeepTheirEventsInTheSession()
        Dim f As New frmmain()
        f.Show()
        Try
            Dim folder As String = NewSession(Nothing)
            AddEvents(folder, 0, 10, 20)
            AddEvents(folder, 19, 30)
            Dim stored As New RecordingSession(RecordingSession.GetSettingsPath(folder), False)
            stored.Events(0) = "Goals"
            stored.Events(19) = "Saves"
            stored.SortEvents = False
            stored.Save()
            AppHost.OpenReplay(folder)
            Dim panel As ReplayControl = FindPanel(f)
            Assert.Equal("1 Goals", panel.CancelButton.Text)
            Assert.Equal("20 Saves", panel.LocationLabel.Text)
            Assert.Equal(20, panel.MoveToMenuItem.DropDownItems.Count)
            Assert.Equal("20 Saves", panel.CopyToMenuItem.DropDownItems(19).Text)

            SelectRows(panel, 0)
            panel.MoveToMenuItem.DropDownItems(19).PerformClick()
            panel.SelectIndex(19, True)
            Assert.Equal({30L, 10L}, Rows(panel))
            SelectRows(panel, 1)

            Dim session As New RecordingSession(RecordingSession.GetSettingsPath(folder), False)
            Assert.Equal("Saves", session.Events(19))
            Assert.Equal({30L, 10L}, session.Events.GetAll(19).Select(Function(x) x.InPoint \ 10000000L).ToArray())
            Assert.Equal({20L}, session.Events.GetAll(0).Select(Function(x) x.InPoint \ 10000000L).ToArray())
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub MoveUpStopsAtTheTopAndMoveDownAtTheBottom()
        Dim f As New frmmain()
        f.Show()
        Try
            Dim folder As String = NewSession(Nothing)
            AddEvents(folder, 0, 10, 20, 30)
            Dim replay As ReplayInput = AppHost.OpenReplay(folder)
            Dim panel As ReplayControl = FindPanel(f)
            SelectRows(panel, 1)
            replay.ExecuteShortcutAction(ShortcutFunction.ReplayMoveSelectedEventUp, "", ReplayChannelType.Current)
            replay.ExecuteShortcutAction(ShortcutFunction.ReplayMoveSelectedEventUp, "", ReplayChannelType.Current)
            Assert.Equal({20L, 10L, 30L}, Rows(panel))
            SelectRows(panel, 1)
            replay.ExecuteShortcutAction(ShortcutFunction.ReplayMoveSelectedEventDown, "", ReplayChannelType.Current)
            replay.ExecuteShortcutAction(ShortcutFunction.ReplayMoveSelectedEventDown, "", ReplayChannelType.Current)
            Assert.Equal({20L, 30L, 10L}, Rows(panel))
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The copy, move and duplicate shortcuts take the target list from their value; one that is
    ''' no number does nothing, while duplicate ignores it and copies into the event's own list.
    ''' </summary>
    <Fact>
    Public Sub EventShortcutsTakeTheirTargetListFromTheValue()
        Dim f As New frmmain()
        f.Show()
        Try
            Dim folder As String = NewSession(Nothing)
            AddEvents(folder, 0, 10, 20)
            Dim replay As ReplayInput = AppHost.OpenReplay(folder)
            Dim panel As ReplayControl = FindPanel(f)
            replay.ExecuteShortcutAction(ShortcutFunction.ReplayMoveLastEvent, "two", ReplayChannelType.Current)
            Assert.Equal({10L, 20L}, Rows(panel))
            replay.ExecuteShortcutAction(ShortcutFunction.ReplayMoveLastEvent, "2", ReplayChannelType.Current)
            Assert.Equal({10L}, Rows(panel))
            replay.ExecuteShortcutAction(ShortcutFunction.ReplayDuplicateLastEvent, "two", ReplayChannelType.Current)
            Assert.Equal({10L, 10L}, Rows(panel))
            panel.SelectIndex(2, True)
            Assert.Equal({20L}, Rows(panel))
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The newest event of the list exported through the replay input's export function: the clip
    ''' file holds the event's frames from its in to its out point, which the codec decodes back to
    ''' the red of the camera.
    ''' </summary>
    <Fact>
    Public Sub ARecordedEventExportedHoldsItsFrames()
        Dim f As New frmmain()
        f.Show()
        Try
            Dim camera As CallPanelBase = AddBlank(Color.Red)
            Dim folder As String = NewSession(camera)
            Dim replay As ReplayInput = AppHost.OpenReplay(folder)
            replay.StartRecording()
            Thread.Sleep(1000)
            replay.MarkIn(True)
            Thread.Sleep(1000)
            replay.MarkOut()
            replay.StopRecording()
            Dim clip As ChannelInfo = FindPanel(f).ChannelList.Items.Cast(Of ListViewItem).Select(Function(x) DirectCast(x.Tag, ChannelInfo)).Single()

            Dim target As String = Path.Combine(folder, "out", "goal")
            replay.ExecuteShortcutAction(ShortcutFunction.ReplayExportLastEvent, target, ReplayChannelType.Current)

            Using reader As New BinaryReader(File.OpenRead(target & ".vmxclip"))
                Assert.Equal("VMXCLIP", New String(reader.ReadChars(7)))
                Dim count As Integer = reader.ReadInt32()
                Assert.True(count >= 10, "frames exported: " & count)
                Dim codec As IntPtr = qzzzzzo.CodecCreate(720, 480)
                Dim picture As IntPtr = Marshal.AllocHGlobal(720 * 2 * 480)
                Try
                    For i As Integer = 1 To count
                        Dim time As Long = reader.ReadInt64()
                        Dim data As Byte() = reader.ReadBytes(reader.ReadInt32())
                        Assert.InRange(time, clip.InPoint, clip.OutPoint)
                        Assert.Equal(0, qzzzzzo.CodecLoadFrom_1(codec, data, data.Length))
                        Assert.Equal(0, qzzzzzo.CodecDecodeUYVY_1(codec, picture, 720 * 2))
                        Dim uyvy(3) As Byte
                        Marshal.Copy(IntPtr.Add(picture, 240 * 720 * 2 + 360 * 2), uyvy, 0, 4)
                        Assert.Equal({90, 82, 240, 82}, uyvy.Select(Function(x) CInt(x)).ToArray())
                    Next
                Finally
                    Marshal.FreeHGlobal(picture)
                    qzzzzzo.CodecDestroy(codec)
                End Try
            End Using
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The API state (as scripts and the web API read it) holds the replay input's node with its
    ''' replay element: the list chosen through an API function, one-based, and the recording flag.
    ''' </summary>
    <Fact>
    Public Sub TheApiStateHoldsTheReplayListAndRecordingState()
        Dim f As New frmmain()
        f.Show()
        Try
            Dim replay As ReplayInput = AppHost.OpenReplay(NewSession(AddBlank(Color.Blue)))
            Dim api As New calneRel.Scripting.Internal.API()
            api.Function("ReplaySelectEvents3")
            replay.StartRecording()
            Dim state As XElement = XElement.Parse(api.XML())
            replay.StopRecording()

            Dim node As XElement = state.Element("inputs").Elements("input").Single(Function(x) x.Attribute("key").Value = replay.ID.ToString())
            Assert.Equal(replay.DisplayTitle, node.Attribute("title").Value)
            Dim element As XElement = node.Element("replay")
            Assert.Equal("3", element.Attribute("events").Value)
            Assert.Equal("True", element.Attribute("recording").Value)
            Assert.Equal("1", element.Attribute("cameraA").Value)
            Assert.Equal(AppState.Channels.Inputs.Select(Function(i) i.ID.ToString()), state.Element("inputs").Elements("input").Select(Function(x) x.Attribute("key").Value))
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The replay's tallies: Recording while recording, and for the camera a channel shows the
    ''' channel's CameraN (ACamera2 for camera 2 on channel A) and, for the current channel, the
    ''' plain CameraN; the other cameras' tallies go off.
    ''' </summary>
    <Fact>
    Public Sub TalliesFollowRecordingAndTheCameraEachChannelShows()
        Dim f As New frmmain()
        f.Show()
        Dim tallies As New Dictionary(Of String, Boolean)
        Dim record As ChangeDispatcher.ChangedEventHandler = Sub(source, change)
                                                                 If change.Name = "Replay" Then
                                                                     SyncLock tallies
                                                                         tallies(change.Key) = change.Value
                                                                     End SyncLock
                                                                 End If
                                                             End Sub
        AddHandler ChangeDispatcher.Changed, record
        Try
            Dim replay As ReplayInput = AppHost.OpenReplay(NewSession(AddBlank(Color.Red), AddBlank(Color.Green)))
            replay.StartRecording()
            Assert.True(tallies("Recording"))

            replay.ExecuteShortcutAction(ShortcutFunction.ReplayACamera2, "", ReplayChannelType.Current)
            WaitFor(Function() tallies.ContainsKey("ACamera2") AndAlso tallies("ACamera2"))
            SyncLock tallies
                Assert.True(tallies("ACamera2"))
                Assert.False(tallies("ACamera1"))
                Assert.True(tallies("Camera2"))
                Assert.False(tallies("Camera1"))
            End SyncLock
            replay.StopRecording()
            Assert.False(tallies("Recording"))
        Finally
            RemoveHandler ChangeDispatcher.Changed, record
            f.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The search text keeps only the events one of whose texts holds it, whatever its case; an
    ''' empty search shows them all again.
    ''' </summary>
    <Fact>
    Public Sub TheSearchShowsOnlyTheEventsWhoseTextHoldsIt()
        Dim f As New frmmain()
        f.Show()
        Try
            Dim folder As String = NewSession(Nothing)
            AddEvents(folder, 0, 10, 20, 30)
            Dim replay As ReplayInput = AppHost.OpenReplay(folder)
            Dim panel As ReplayControl = FindPanel(f)
            SelectRows(panel, 1)
            replay.ExecuteShortcutAction(ShortcutFunction.ReplaySetSelectedEventText, "Goal by 9", ReplayChannelType.Current)
            replay.ExecuteShortcutAction(ShortcutFunction.ReplaySetLastEventText, "own GOAL", ReplayChannelType.Current)

            panel.CategoryCombo.Text = "goal"
            replay.ExecuteShortcutAction(ShortcutFunction.ReplaySelectEvents2, "", ReplayChannelType.Current)
            replay.ExecuteShortcutAction(ShortcutFunction.ReplaySelectEvents1, "", ReplayChannelType.Current)
            Assert.Equal({20L, 30L}, Rows(panel))

            panel.CategoryCombo.Text = ""
            replay.ExecuteShortcutAction(ShortcutFunction.ReplaySelectEvents2, "", ReplayChannelType.Current)
            replay.ExecuteShortcutAction(ShortcutFunction.ReplaySelectEvents1, "", ReplayChannelType.Current)
            Assert.Equal({10L, 20L, 30L}, Rows(panel))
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
        Using frame As Bitmap = replay.GetPicture()
            pixel = frame.GetPixel(frame.Width \ 2, frame.Height \ 2)
        End Using
        For Each colour As Color In {Color.Red, Color.Blue}
            If Math.Abs(CInt(pixel.R) - colour.R) <= 8 AndAlso Math.Abs(CInt(pixel.G) - colour.G) <= 8 AndAlso Math.Abs(CInt(pixel.B) - colour.B) <= 8 Then Return colour.Name
        Next
        Return pixel.Name
    End Function

    ''' <summary>
    ''' The colours the input shows from now until stopAt has shown or seconds have passed, each
    ''' once in the order they came. They are read on a thread of their own, as the window's
    ''' thread can be busy drawing its previews for longer than a colour shows.
    ''' </summary>
    Private Shared Function ColoursShown(ByVal replay As CallPanelBase, ByVal stopAt As String, ByVal seconds As Integer) As List(Of String)
        Dim seen As New List(Of String)
        Dim until As DateTime = DateTime.Now.AddSeconds(seconds)
        Dim reader As New Thread(Sub()
                                     While DateTime.Now < until AndAlso Not seen.Contains(stopAt)
                                         Dim colour As String = Shown(replay)
                                         If seen.Count = 0 OrElse seen(seen.Count - 1) <> colour Then seen.Add(colour)
                                         Thread.Sleep(10)
                                     End While
                                 End Sub)
        reader.Start()
        While reader.IsAlive
            Application.DoEvents()
            Thread.Sleep(10)
        End While
        Return seen
    End Function

    ''' <summary>
    ''' A replay input recording the camera for two seconds of red and one of blue, with an event
    ''' marked in after the first half second of red and out at the end.
    ''' </summary>
    Private Shared Function RecordRedThenBlue(ByVal camera As CallPanelBase) As ReplayInput
        Dim replay As ReplayInput = AppHost.OpenReplay(NewSession(camera))
        replay.StartRecording()
        Thread.Sleep(500)
        replay.MarkIn(True)
        Thread.Sleep(2000)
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
            ' Two seconds of red were recorded in the event: at half speed they show for four.
            Assert.True(clock.Elapsed.TotalSeconds > 3, clock.Elapsed.ToString())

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

    ''' <summary>
    ''' In mode AB channel B follows channel A's event and shows its own camera, also after AB is
    ''' chosen again.
    ''' </summary>
    <Fact>
    Public Sub InModeABChannelBShowsItsOwnCameraAlsoAfterABIsChosenAgain()
        Dim f As New frmmain()
        f.Show()
        Try
            Dim replay As ReplayInput = AppHost.OpenReplay(NewSession(AddBlank(Color.Red), AddBlank(Color.Blue)))
            replay.StartRecording()
            Thread.Sleep(500)
            replay.MarkIn(True)
            Thread.Sleep(1500)
            replay.MarkOut()
            replay.StopRecording()

            replay.ExecuteShortcutAction(ShortcutFunction.ReplaySelectChannelAB, "", ReplayChannelType.Current)
            replay.ExecuteShortcutAction(ShortcutFunction.ReplayBCamera2, "", ReplayChannelType.Current)
            replay.ExecuteShortcutAction(ShortcutFunction.ReplayPlayLastEvent, "", ReplayChannelType.Current)
            Dim seen As List(Of String) = ColoursShown(ReplayPreviewInput.GetCurrent(), "Blue", 5)
            Assert.Contains("Blue", seen)
            Assert.Equal("Red", Shown(replay))
        Finally
            f.Close()
        End Try
    End Sub

End Class
