''' <summary>
''' The program's host: the main window the inputs report to, starting the input list and render
''' host, and releasing render resources between frames.
''' </summary>
Partial Friend NotInheritable Class AppHost

    ''' <summary>
    ''' The main window, set when it loads; work from other threads is passed to it.
    ''' </summary>
    Friend Shared MainForm As calneRel.frmmain

    ''' <summary>
    ''' Makes the render host (1920x1080 at 25 frames a second) and the input list over the main
    ''' window's input area, and the audio buffer; starts the render loop.
    ''' </summary>
    Friend Shared Sub StartInputs(ByVal form As calneRel.frmmain)
        MainForm = form
        AppState.Host = New RenderHost(New Size(1920, 1080), 25)
        AppState.ProgramSound = New ProgramAudio()
        AppState.Channels = New InputSwitcher(form.pInputHolder)
        AppState.Host.Start()
    End Sub

    ''' <summary>
    ''' Removes every input and stops the render host.
    ''' </summary>
    Friend Shared Sub StopInputs()
        If AppState.Channels IsNot Nothing Then
            For Each input As CallPanelBase In AppState.Channels.Inputs
                AppState.Channels.RemoveInput(input)
            Next
        End If
        If AppState.Host IsNot Nothing Then AppState.Host.Dispose()
        AppState.Host = Nothing
        AppState.Channels = Nothing
        AppState.ProgramSound = Nothing
        MainForm = Nothing
    End Sub

    ''' <summary>
    ''' Disposes a texture, buffer or other render object once the frame being rendered is done
    ''' with it.
    ''' </summary>
    Friend Shared Sub ReleaseAfterFrame(ByVal o As Object)
        Dim disposable As IDisposable = TryCast(o, IDisposable)
        If disposable Is Nothing Then Return
        Dim host As RenderHost = AppState.Host
        If host Is Nothing Then
            disposable.Dispose()
        Else
            SyncLock host
                disposable.Dispose()
            End SyncLock
        End If
    End Sub

End Class
