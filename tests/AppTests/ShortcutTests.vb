Imports System.Collections.Specialized
Imports System.IO
Imports System.Net
Imports System.Threading
Imports calneRel.Scripting

Public Class ShortcutTests

    ''' <summary>
    ''' Builds a new ShortcutManager and stores it in AppState.Bridge. AppState.Channels and
    ''' AppState.Logger are filled only when they are still Nothing, so they are shared across
    ''' tests, while every call replaces the manager.
    ''' </summary>
    Private Shared Function NewManager() As ShortcutManager
        If AppState.Channels Is Nothing Then AppState.Channels = New InputSwitcher(Nothing)
        If AppState.Logger Is Nothing Then AppState.Logger = New TraceLogger
        AppState.Bridge = New ShortcutManager()
        Return AppState.Bridge
    End Function

    ''' <summary>
    ''' Every shortcut made here targets input "3". The round-trip test checks that value again
    ''' after reloading.
    ''' </summary>
    Private Shared Function Make(key As vMixKeys, func As String, value As String) As calneRel.Shortcut
        Return New calneRel.Shortcut With {.Key = key, .Function = func, .StaticValue = value, .Input = New ShortcutInput("3")}
    End Function

    ''' <summary>
    ''' Wraps the given shortcuts in a template named "t". The ParamArray lets a test pass one
    ''' shortcut or several.
    ''' </summary>
    Private Shared Function Template(ParamArray shortcuts As calneRel.Shortcut()) As ShortcutsTemplate
        Return New ShortcutsTemplate With {.Name = "t", .Shortcuts = shortcuts}
    End Function

    <Fact>
    Public Sub ShortcutsAreSavedAndLoadedBack()
        ' Clearing the saved XML first means the second manager can only find what
        ' SaveSavedShortcuts writes in this test, not shortcuts left by earlier tests.
        Global.My.MySettings.Default.ShortcutsXML = ""
        Dim manager As ShortcutManager = NewManager()
        Dim sc As calneRel.Shortcut = Make(vMixKeys.F5, "SetDynamicValue1", "saved")
        manager.ApplyTemplate(Template(sc))
        manager.SaveSavedShortcuts()

        ' A second NewManager call replaces the first manager. Finding the shortcut by ID
        ' therefore depends on what was saved, not on the first instance's memory.
        Dim loaded As calneRel.Shortcut = NewManager().FindById(sc.ID.ToString)
        Assert.NotNull(loaded)
        Assert.Equal(vMixKeys.F5, loaded.Key)
        Assert.Equal("SetDynamicValue1", loaded.Function)
        Assert.Equal("saved", loaded.StaticValue)
        Assert.Equal("3", loaded.Input.ToString)
    End Sub

    <Fact>
    Public Sub TemplateFromFileReplacesTheShortcutOnItsKey()
        Global.My.MySettings.Default.ShortcutsXML = ""
        Dim manager As ShortcutManager = NewManager()
        Dim old As calneRel.Shortcut = Make(vMixKeys.F6, "SetDynamicValue1", "old")
        manager.ApplyTemplate(Template(old))

        ' A GUID in the name gives each run its own file. The extension is swapped below to place
        ' the activators file beside it.
        Dim file As String = Path.Combine(Path.GetTempPath, "sc" & Guid.NewGuid.ToString("N") & ".vmixshortcuttemplate")
        Dim replacement As calneRel.Shortcut = Make(vMixKeys.F6, "SetDynamicValue2", "new")
        ShortcutManager.SaveTemplate(file, Template(replacement))
        ' The activators file has the same base name as the template. The ActivatorsXML assertion
        ' below shows that LoadTemplate picked it up.
        Dim activators As String = Path.ChangeExtension(file, ".vMixActivators")
        IO.File.WriteAllText(activators, "<activators><activator /></activators>")
        ' A fresh ActivatorStore lets the assertion see only what LoadTemplate brought in.
        AppState.Activators = New ActivatorStore
        ' Both shortcuts are on F6. Applying the loaded template must drop the old one: its ID is
        ' no longer found, and the key now maps to SetDynamicValue2.
        manager.ApplyTemplate(ShortcutManager.LoadTemplate(file))
        ' Deleting before the asserts removes both files even when an assertion below fails.
        IO.File.Delete(file)
        IO.File.Delete(activators)

        Assert.Equal("<activators><activator /></activators>", AppState.Activators.ActivatorsXML)

        Assert.Null(manager.FindById(old.ID.ToString))
        Assert.Equal("SetDynamicValue2", manager.FindByKey(vMixKeys.F6).Function)
    End Sub

    ''' <summary>
    ''' Returns the response body and its HTTP status. WebClient throws WebException on an error
    ''' status, so the catch reads the code and up to 100000 bytes from the error response. The When
    ''' filter lets exceptions without a response propagate.
    ''' </summary>
    Private Shared Function Download(url As String, ByRef status As Integer) As Byte()
        Try
            Using client As New WebClient
                ' Set before the call, so any response that does not throw is reported as 200.
                status = 200
                Return client.DownloadData(url)
            End Using
        Catch ex As WebException When ex.Response IsNot Nothing
            status = CInt(CType(ex.Response, HttpWebResponse).StatusCode)
            Return New BinaryReader(ex.Response.GetResponseStream).ReadBytes(100000)
        End Try
    End Function

    ''' <summary>
    ''' The request runs on another thread, as a browser's does, while this thread (the main
    ''' window's) carries out the functions it asks for.
    ''' </summary>
    Private Shared Function GetBytes(url As String, ByRef status As Integer) As Byte()
        ' The lambda cannot capture a ByRef parameter, so the status goes through this local. It
        ' is copied out only after the task has ended.
        Dim code As Integer
        Dim request As Task(Of Byte()) = Task.Run(Function() Download(url, code))
        ' The message loop keeps running while the request is pending, so the work the request
        ' asks of this thread can run.
        While Not request.IsCompleted
            Application.DoEvents()
            Thread.Sleep(10)
        End While
        status = code
        ' Result rethrows any failure in Download, wrapped in an AggregateException.
        Return request.Result
    End Function

    Private Shared Function [Get](url As String, ByRef status As Integer) As String
        ' The body is decoded as UTF-8 whatever charset the response declares.
        Return Text.Encoding.UTF8.GetString(GetBytes(url, status))
    End Function

    ''' <summary>
    ''' The main window started, with its shortcut store and input list.
    ''' </summary>
    Private Shared Function ShowMain() As frmmain
        Dim f As New frmmain()
        f.Show()
        Return f
    End Function

    <Fact>
    Public Sub WebApiRunsAFunctionAndRefusesAnUnknownOne()
        Dim f As frmmain = ShowMain()
        Dim manager As ShortcutManager = AppState.Bridge
        ' Each server test uses its own fixed port (18088, 18089, 18090), so servers of different
        ' tests never share one.
        Dim server As New WebServer With {.Port = 18088}
        server.Start()
        Try
            Dim status As Integer
            ' The dynamic value slots read back through GetValue are zero-based: SetDynamicValue2
            ' lands at GetValue(1), SetDynamicValue3 at GetValue(2) and SetDynamicValue4 at
            ' GetValue(3).
            [Get]("http://127.0.0.1:18088/api?Function=SetDynamicValue2&Value=fromweb", status)
            Assert.Equal(200, status)
            Assert.Equal("fromweb", manager.GetValue(1))
            ' Without a Function parameter, /api answers with a state document whose value2
            ' element carries the value just set.
            Assert.Contains("<value2>fromweb</value2>", [Get]("http://127.0.0.1:18088/api", status))

            ' A refused function answers 500. Download reads this from the WebException's response
            ' instead of letting the exception escape.
            [Get]("http://127.0.0.1:18088/api?Function=NoSuchFunction", status)
            Assert.Equal(500, status)
            ' a function that no part of the program carries out is refused too
            [Get]("http://127.0.0.1:18088/api?Function=Cut", status)
            Assert.Equal(500, status)
            ' a number is no function's name (7113 is SetDynamicValue4's)
            [Get]("http://127.0.0.1:18088/api?Function=7113&Value=number", status)
            Assert.Equal(500, status)
            ' Slot index 3 stays unset, so the numeric name ran nothing.
            Assert.Null(manager.GetValue(3))

            ' a script that does not compile is answered with the line of its error
            Dim answer As String = [Get]("http://127.0.0.1:18088/api?Function=ScriptStartDynamic&Value=" & Uri.EscapeDataString("Dim a As Integer = 1" & vbLf & "a = 2" & vbLf & "a = NoSuchThing()"), status)
            Assert.Equal(500, status)
            Assert.Contains("Error Line 3: ", answer)
        Finally
            ' Stopping in Finally frees the port even when an assertion fails.
            server.Stop()
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SrtOutputFunctionsStartAndStopTheOutput()
        ' Each run gets its own settings file, which the Finally block deletes.
        Dim file As String = Path.Combine(Path.GetTempPath(), "srt-" & Guid.NewGuid().ToString("N") & ".xml")
        SrtManager.ListenAddress = IPAddress.Loopback
        AppState.StreamSettings = New StreamSettingsStore(file)
        Dim f As frmmain = ShowMain()
        Try
            Dim d As New NameValueCollection
            d("Function") = "StartSRTOutput"
            ' StartSRTOutput must both mark slot 0 enabled in the settings store and move the
            ' channel's status to Enabled.
            Assert.True(AppState.Bridge.HandleRequest(d))
            Assert.True(AppState.StreamSettings.GetStreamSetting(0).IsEnabled)
            Assert.Equal(SRTStatus.Enabled, AppState.Channel.GetStatus())

            d("Function") = "StopSRTOutput"
            Assert.True(AppState.Bridge.HandleRequest(d))
            Assert.False(AppState.StreamSettings.GetStreamSetting(0).IsEnabled)
            Assert.Equal(SRTStatus.Disabled, AppState.Channel.GetStatus())
        Finally
            f.Close()
            ' Clearing the store keeps later tests away from one whose file is deleted.
            AppState.StreamSettings = Nothing
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub InputsAreFoundByTitleAndThroughTheDynamicSlots()
        Dim f As frmmain = ShowMain()
        Dim server As New WebServer With {.Port = 18090}
        server.Start()
        Try
            Dim camera As New TitledSource(Guid.NewGuid, Color.Red, False, False) With {.DisplayTitle = "Camera"}
            ' A blue input is added first, so the lookup must skip it. The value "camera" finds
            ' the input titled "Camera", so the title match ignores case.
            AppState.Channels.AddInput(New TitledSource(Guid.NewGuid, Color.Blue, False, False), False, True, True)
            AppState.Channels.AddInput(camera, False, True, True)
            Dim d As New NameValueCollection
            d("Function") = "SetDynamicInput1"
            d("Value") = "camera"
            Assert.True(AppState.Bridge.HandleRequest(d))
            ' GetInputHandle(0) is Dynamic1's input; the index is zero-based, like GetValue.
            Assert.Same(camera, AppState.Bridge.GetInputHandle(0))
            d("Value") = "NoSuchInput"
            ' An unknown title returns False and keeps the input that was already set.
            Assert.False(AppState.Bridge.HandleRequest(d))
            Assert.Same(camera, AppState.Bridge.GetInputHandle(0))

            ' a thumbnail button on Dynamic1 shows the camera's picture, at the button's size, once
            ' the camera has drawn it (its texture starts black)
            Dim until As DateTime = DateTime.Now.AddSeconds(10)
            Do
                Using picture As Bitmap = camera.GetPicture()
                    ' The loop ends once the top-left pixel is red or after 10 seconds. If the
                    ' wait times out, the colour assertion below fails.
                    If picture.GetPixel(0, 0).ToArgb() = Color.Red.ToArgb() OrElse DateTime.Now > until Then Exit Do
                End Using
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            Loop
            ' Input "Dynamic1" resolves through the slot to the camera. The Thumbnail display
            ' makes the button image show that input's picture.
            Dim sc As New calneRel.Shortcut With {.Key = vMixKeys.F8, .Function = "SetDynamicValue1", .Input = New ShortcutInput("Dynamic1"), .DisplayType = ShortcutDisplay.Thumbnail}
            AppState.Bridge.ApplyTemplate(Template(sc))
            Dim status As Integer
            ' The page's CSS sizes buttons at 150x86, and the served image must match that size.
            Assert.Contains(".shortcut{display:inline-block;width:150px;height:86px;", [Get]("http://127.0.0.1:18090/", status))
            Dim data As Byte() = GetBytes("http://127.0.0.1:18090/buttonimage?id=" & sc.ID.ToString, status)
            Assert.Equal(200, status)
            Using picture As New Bitmap(New MemoryStream(data))
                Assert.Equal(New Size(150, 86), picture.Size)
                ' Samples the centre (75,43) of the 150x86 image. Checking R above 200 and B below
                ' 60, rather than exact red, tolerates scaling and encoding. The message shows the
                ' colour actually found.
                Assert.True(picture.GetPixel(75, 43).R > 200 AndAlso picture.GetPixel(75, 43).B < 60, picture.GetPixel(75, 43).ToString)
            End Using
        Finally
            server.Stop()
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ButtonPageRunsAShortcutByItsId()
        ' Cleared settings leave this shortcut as the only one saved.
        Global.My.MySettings.Default.ShortcutsXML = ""
        Dim f As frmmain = ShowMain()
        Dim manager As ShortcutManager = AppState.Bridge
        Dim sc As calneRel.Shortcut = Make(vMixKeys.F7, "SetDynamicValue4", "button")
        ' A title of "<b>" must appear on the page as &lt;b&gt;, showing that titles are
        ' HTML-escaped.
        sc.Title = "<b>"
        manager.ApplyTemplate(Template(sc))
        Dim server As New WebServer With {.Port = 18089}
        server.Start()
        Try
            Dim status As Integer
            Dim page As String = [Get]("http://127.0.0.1:18089/", status)
            Assert.Contains("/?id=" & sc.ID.ToString, page)
            Assert.Contains("&lt;b&gt;", page)
            ' Requesting the button's link runs its shortcut, which writes "button" into slot
            ' index 3.
            [Get]("http://127.0.0.1:18089/?id=" & sc.ID.ToString, status)
            Assert.Equal(200, status)
            Assert.Equal("button", manager.GetValue(3))
        Finally
            server.Stop()
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ScriptCallsApiFunction()
        Dim f As frmmain = ShowMain()
        Dim manager As ShortcutManager = AppState.Bridge
        Try
            Dim d As New NameValueCollection
            d("Function") = "ScriptStartDynamic"
            ' The doubled quotes produce the VB string literals "from" and "script". Their
            ' concatenation reaches API.Function through the named argument value:=v.
            d("Value") = "Dim v As String = ""from"" & ""script""" & vbCrLf & "API.Function(""SetDynamicValue3"", value:=v)"
            ' HandleRequest returns once the script has started; its result arrives later, so the
            ' test polls below.
            Assert.True(manager.HandleRequest(d))
            ' the script's function is carried out on this, the main window's, thread
            Dim deadline As Date = Date.Now.AddSeconds(10)
            ' Polls for up to 10 seconds, pumping messages between checks.
            While manager.GetValue(2) <> "fromscript" AndAlso Date.Now < deadline
                Application.DoEvents()
                Thread.Sleep(50)
            End While
            Assert.Equal("fromscript", manager.GetValue(2))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ScriptErrorsReportTheirLine()
        ' Sets the shared AppState objects before any script is built.
        NewManager()
        Dim bad As New Script("bad")
        bad.Code = "Dim a As Integer = 1" & vbLf & "a = NoSuchThing()"
        Dim ex As ScriptingException = Assert.Throws(Of ScriptingException)(Sub() bad.Compile())
        Assert.Equal(2, ex.Line)

        Dim failing As New Script("failing")
        failing.Code = "Dim zero As Integer = 0" & vbLf & "If zero = 0 Then" & vbLf & "Console.WriteLine(""x"")" & vbLf & "Dim r As Integer = 5 \ zero" & vbLf & "End If"
        failing.Compile()
        failing.Run()
        Assert.True(failing.Task.Wait(10000))
        Assert.Equal(4, failing.Task.Error.Line)
        Assert.Contains("Script 'failing' Error Line 4", failing.Task.Error.ToString)
    End Sub

End Class
