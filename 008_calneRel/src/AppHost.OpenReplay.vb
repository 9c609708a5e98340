''' <summary>
''' The program's host: the automation the replay pauses, and opening a replay session as an input
''' (the "Instant Replay" button).
''' </summary>
Partial Friend NotInheritable Class AppHost

    Friend Shared ReadOnly Automation As New AutomationTimer

    ''' <summary>
    ''' Opens the session in folder as a replay input: the services it draws on are made where the
    ''' start made none, the input goes into the input list and its panel is shown, and channel B
    ''' gets its own input (" - B").
    ''' </summary>
    Friend Shared Function OpenReplay(ByVal folder As String) As ReplayInput
        If AppState.Scheduler Is Nothing Then AppState.Scheduler = New ShaderSettingsXml
        If AppState.Buffer Is Nothing Then AppState.Buffer = New ProgramAudio
        If AppState.Cache Is Nothing Then AppState.Cache = New TransitionStore
        If AppState.Encoder Is Nothing Then AppState.Encoder = New PanelDock
        If AppState.Logger Is Nothing Then AppState.Logger = New TraceLogger
        Dim input As New ReplayInput(Guid.NewGuid, folder)
        AppState.Channels.AddInput(input, True, True, True)
        input.ShowReplayWindow()
        input.QueueRefresh()
        ReplayInput.RefreshActiveInstance()
        Return input
    End Function

End Class
