Imports calneRel
Imports calneRel.Scripting

Partial Friend Class ShortcutManager

    ' the panel the desktop buttons were last laid out in
    Private _buttonPanel As FlowLayoutPanel

    ' scripts started by the Script functions, by name
    Private _scripts As New Dictionary(Of String, Script)(StringComparer.OrdinalIgnoreCase)

    Private Const DynamicScriptName As String = "Dynamic"

    ''' <summary>
    ''' Adds a shortcut to the imported (profile) or the global list; save also stores the global
    ''' list in the settings and refreshes the buttons.
    ''' </summary>
    Private Sub AddShortcut(ByVal sc As Shortcut, ByVal imported As Boolean, ByVal save As Boolean)
        If imported Then
            _importedShortcuts.Add(sc)
        Else
            _globalShortcuts.Add(sc)
        End If
        If save Then
            SaveSavedShortcuts()
            RefreshAll()
        End If
    End Sub

    ''' <summary>
    ''' Lays the desktop buttons out again after the shortcuts changed.
    ''' </summary>
    Private Sub RelayoutButtons()
        Dim panel As FlowLayoutPanel = _buttonPanel
        If panel Is Nothing OrElse panel.IsDisposed Then Return
        If panel.InvokeRequired Then
            panel.BeginInvoke(New NotifyCallback(Sub() LayoutButtons(panel)))
        Else
            LayoutButtons(panel)
        End If
    End Sub

    ''' <summary>
    ''' Inputs changed: the button captions may name them, so they are written again.
    ''' </summary>
    Private Sub UpdateButtonCaptions()
        For Each sc As Shortcut In _importedShortcuts.Concat(_globalShortcuts)
            Dim button As ActionButton = sc.Button
            If button IsNot Nothing AndAlso Not button.IsDisposed Then
                button.Text = sc(False) & vbCrLf & sc.DisplayDescription1 & vbCrLf & sc.DisplayDescription2
            End If
        Next
    End Sub

    ''' <summary>
    ''' Inputs changed: cached button images are dropped so they are read again.
    ''' </summary>
    Private Sub ClearImageCache()
        SyncLock _imageCache
            _imageCache.Clear()
        End SyncLock
    End Sub

    ''' <summary>
    ''' Runs a shortcut's function. Returns False for a function no part of the program carries
    ''' out (as ReplayInput.ExecuteShortcutAction does for functions it does not handle), so the
    ''' caller refuses the request. flash lights the shortcut's desktop button for a moment.
    ''' The web server and scripts call from their own threads: the function runs on the UI
    ''' thread (InvokeSync), and what it throws is thrown here.
    ''' </summary>
    Public Function ProcessShortcut(ByVal sc As Shortcut, ByVal flash As Boolean) As Boolean
        Dim done As Boolean
        InvokeSync(New Func(Of Exception)(Function()
                                              Try
                                                  done = RunShortcut(sc, flash)
                                              Catch ex As Exception
                                                  Return ex
                                              End Try
                                              Return Nothing
                                          End Function))
        Return done
    End Function

    Private Function RunShortcut(ByVal sc As Shortcut, ByVal flash As Boolean) As Boolean
        If sc Is Nothing OrElse String.IsNullOrEmpty(sc.Function) Then Return False

        ' Names only: a number is no function's name.
        Dim fn As ShortcutFunction = ParseShortcutFunction(sc.Function)
        If Not [Enum].IsDefined(GetType(ShortcutFunction), fn) Then Return False

        ' Dynamic1 to Dynamic4 as a value stand for the web remote's dynamic values.
        Dim value As String = sc.Value
        If value IsNot Nothing AndAlso value.StartsWith("Dynamic", StringComparison.OrdinalIgnoreCase) Then
            Dim n As Integer
            If Integer.TryParse(value.Substring(7), n) AndAlso n >= 1 AndAlso n <= InputCount Then value = GetValue(n - 1)
        End If

        Dim done As Boolean = True
        Select Case fn
            Case ShortcutFunction.SetDynamicInput1, ShortcutFunction.SetDynamicInput2, ShortcutFunction.SetDynamicInput3, ShortcutFunction.SetDynamicInput4
                If Not String.IsNullOrEmpty(value) AndAlso ShortcutInput.Parse(value).GetInput(False) Is Nothing Then Return False
                SetInput(fn - ShortcutFunction.SetDynamicInput1, value)
                NotifyUpdate()
            Case ShortcutFunction.SetDynamicValue1, ShortcutFunction.SetDynamicValue2, ShortcutFunction.SetDynamicValue3, ShortcutFunction.SetDynamicValue4
                _values(fn - ShortcutFunction.SetDynamicValue1) = value
                NotifyUpdate()
            Case ShortcutFunction.SetFader
                Dim position As Integer
                If Not Integer.TryParse(value, position) Then Return False
                AppState.Channels.SetFader(position)
            Case ShortcutFunction.ScriptStartDynamic
                StartScript(DynamicScriptName, value)
            Case ShortcutFunction.ScriptStopDynamic
                done = StopScript(DynamicScriptName)
            Case ShortcutFunction.ScriptStart
                Dim script As Script = Nothing
                If value Is Nothing OrElse Not _scripts.TryGetValue(value, script) Then Return False
                If Not script.Running Then script.Run()
            Case ShortcutFunction.ScriptStop
                done = StopScript(value)
            Case ShortcutFunction.ScriptStopAll
                For Each name As String In _scripts.Keys.ToArray
                    StopScript(name)
                Next
            Case ShortcutFunction.StartSRTOutput, ShortcutFunction.StopSRTOutput, ShortcutFunction.StartStopSRTOutput
                ' The value is the output's index from 0; blank is Output 1.
                Dim index As Integer
                Integer.TryParse(value, index)
                If fn = ShortcutFunction.StartStopSRTOutput Then
                    AppState.Channel.ToggleSession(index)
                Else
                    AppState.Channel.SetEnabled(index, fn = ShortcutFunction.StartSRTOutput)
                End If
            Case ShortcutFunction.CallManagerShowHide
                ' The call manager is shared by the calls; any call shows or hides it.
                Dim calls As VideoCall() = VideoCall.GetCalls()
                If calls.Length = 0 Then Return False
                calls(0).ToggleUserInterface()
            Case ShortcutFunction.VideoCallAudioSource, ShortcutFunction.VideoCallVideoSource
                ' Carried out by the video call given as the input.
                Dim target As VideoCall = TryCast(If(sc.Input Is Nothing, Nothing, sc.Input.GetInput(False)), VideoCall)
                If target Is Nothing Then Return False
                If fn = ShortcutFunction.VideoCallAudioSource Then target.SelectAudioSource(value) Else target.SelectVideoSource(value)
            Case Else
                ' The Replay functions are carried out by the replay input, which refuses the
                ' others. No other function has an action in the program.
                Dim replay As ReplayInput = AppState.Channels.Inputs.OfType(Of ReplayInput)().FirstOrDefault()
                done = replay IsNot Nothing AndAlso replay.ExecuteShortcutAction(fn, value, sc.ReplayChannel)
        End Select

        If done AndAlso flash AndAlso sc.Button IsNot Nothing Then StartFlash(sc.Button, 200)
        Return done
    End Function

    ''' <summary>
    ''' Compiles the code (errors throw a ScriptingException with the line) and runs it as the
    ''' named script, stopping that script first if it is running.
    ''' </summary>
    Private Sub StartScript(ByVal name As String, ByVal code As String)
        Dim script As Script = Nothing
        If _scripts.TryGetValue(name, script) Then
            If script.Task IsNot Nothing Then script.Task.Stop()
        Else
            script = New Script(name)
        End If
        script.Code = code
        script.Compile()
        _scripts(name) = script
        script.Run()
    End Sub

    Private Function StopScript(ByVal name As String) As Boolean
        Dim script As Script = Nothing
        If name Is Nothing OrElse Not _scripts.TryGetValue(name, script) Then Return False
        If script.Task IsNot Nothing Then script.Task.Stop()
        Return True
    End Function

End Class
