' The main window's part for the inputs: starting the input list and render host, Add Input, and the
' preview and output canvases.
Namespace calneRel
Partial Class frmmain

    ''' <summary>
    ''' Starts the input list and the render host, and fills "Add Input" with the inputs that can be
    ''' made here.
    ''' </summary>
    Private Sub frmmain_LoadInputs(sender As Object, e As EventArgs)
        AppHost.StartInputs(Me)
        cmAddInput.Items.Add("Blank", Nothing, Sub() AppState.Channels.AddInput(New BlankSource(Guid.NewGuid), True, True, True))
        cmAddInput.Items.Add("SRT", Nothing, Sub() AddSrtInput())
        AddMixAndCallEntries()
    End Sub

    ''' <summary>
    ''' An SRT input listening with the stored defaults of an SRT slot (1000 ms latency, 16-byte
    ''' key) on the first port from 9000 up that no SRT input and no enabled listener slot uses.
    ''' </summary>
    Private Sub AddSrtInput()
        Try
            Dim defaults As New SettingItem
            Dim used As List(Of Integer) = AppState.Channels.Inputs.OfType(Of SrtInput).Select(Function(i) i.Port).Concat(
                Enumerable.Range(0, StreamSettingsStore.StreamCount).Select(Function(i) AppState.StreamSettings.GetStreamSetting(i)).Where(Function(s) s.IsEnabled AndAlso s.Type = SRTType.Listener).Select(Function(s) s.Port)).ToList()
            Dim port As Integer = Enumerable.Range(9000, 65536 - 9000).First(Function(p) Not used.Contains(p))
            AppState.Channels.AddInput(New SrtInput(Guid.NewGuid, StreamType.SRTListener, "", port, defaults.LatencyMS, 0, defaults.PassPhrase, defaults.KeySize, defaults.StreamID, defaults.Hardware), True, True, True)
        Catch ex As Exception
            Logger.Show(ex, "SRT.Input")
        End Try
    End Sub

    Private Sub frmmain_FormClosedInputs(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If AppHost.MainForm Is Me Then AppHost.StopInputs()
    End Sub

    ''' <summary>
    ''' Shows the Active input's last frame on the output canvas.
    ''' </summary>
    Public Sub UpdateActive()
        ShowFrame(DisplayCanvas, If(AppState.Channels Is Nothing, Nothing, AppState.Channels.Active))
    End Sub

    ''' <summary>
    ''' Shows the Preview input's last frame on the preview canvas.
    ''' </summary>
    Public Sub UpdatePreview()
        ShowFrame(PreviewCanvas, If(AppState.Channels Is Nothing, Nothing, AppState.Channels.Preview))
    End Sub

    Private Sub ShowFrame(ByVal canvas As InteractiveCanvas, ByVal input As CallPanelBase)
        If canvas.IsDisposed Then Return
        If canvas.InvokeRequired Then
            canvas.BeginInvoke(New MethodInvoker(Sub() ShowFrame(canvas, input)))
            Return
        End If
        Dim frame As Bitmap = If(input Is Nothing, Nothing, input.GetPicture())
        Dim old As Bitmap = canvas.Frame
        canvas.Frame = frame
        If old IsNot Nothing Then old.Dispose()
    End Sub

End Class
End Namespace
