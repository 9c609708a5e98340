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
        If AppState.ShaderSettings Is Nothing Then AppState.ShaderSettings = New ShaderSettingsXml
        If AppState.ProgramSound Is Nothing Then AppState.ProgramSound = New ProgramAudio
        If AppState.Transitions Is Nothing Then AppState.Transitions = New TransitionStore
        If AppState.Panels Is Nothing Then AppState.Panels = New PanelDock
        If AppState.Logger Is Nothing Then AppState.Logger = New TraceLogger
        Dim input As New ReplayInput(Guid.NewGuid, folder)
        AppState.Channels.AddInput(input, True, True, True)
        input.ShowReplayWindow()
        input.QueueRefresh()
        ReplayInput.RefreshActiveInstance()
        Return input
    End Function

End Class
