''' <summary>
''' The program's host: the SRT outputs, their settings store and the program output they send.
''' </summary>
Partial Friend NotInheritable Class AppHost

    Friend Shared ReadOnly Engine As New WorkerEngine

    ''' <summary>
    ''' Opens the stream settings store, makes the program output renderer (1920x1080 at 25 frames
    ''' a second, 48 kHz stereo) and the SRT outputs, which start the enabled slots and report
    ''' their status to the main window.
    ''' </summary>
    Friend Shared Sub StartSrt(ByVal form As calneRel.frmmain)
        If MainForm Is Nothing Then MainForm = form
        If AppState.StreamSettings Is Nothing Then AppState.StreamSettings = New StreamSettingsStore(IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "calneRel", "StreamSettings.xml"))
        If AppState.Renderer Is Nothing Then AppState.Renderer = New ProgramRenderer(New Size(1920, 1080), 25, 48000, 2)
        AppState.Channel = New SrtManager(form.Handle)
    End Sub

End Class

''' <summary>
''' The worker engine that encodes and decodes the streams.
''' </summary>
Friend NotInheritable Class WorkerEngine

    Private m_Started As Boolean

    ''' <summary>
    ''' Starts the engine once; later calls do nothing. The SRT library itself is started by the first
    ''' SRT.CreateInstance.
    ''' </summary>
    Public Sub Startup()
        SyncLock Me
            If m_Started Then Return
            m_Started = True
        End SyncLock
        zaldeTix.VCLogging.WriteInfo("Engine.Startup")
    End Sub

    ''' <summary>
    ''' A 64-bit process has the memory for more than one encoded output.
    ''' </summary>
    Public Function PerformsBetter() As Boolean
        Return Environment.Is64BitProcess
    End Function

End Class
