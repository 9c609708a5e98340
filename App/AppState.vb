''' <summary>
''' No field is assigned here, so each holds Nothing until set; Filters is then Nothing rather than
''' an empty array.
''' </summary>
Friend Module AppState
    ''' <summary>
    ''' Module fields are shared across the program, so every reader in the assembly sees the same
    ''' reference, and assigning one replaces it for all readers.
    ''' </summary>
    Friend Host As RenderHost
    ''' <summary>
    ''' Looping over Filters before it is assigned throws a NullReferenceException.
    ''' </summary>
    Friend Filters As InputFilter()
    Friend Channels As InputSwitcher
    Friend WebServer As WebServer
    Friend Mixer As AppMixer
    Friend Router As AppRouter
    Friend ShaderSettings As ShaderSettingsXml
    Friend Logger As TraceLogger
    Friend ErrorTexts As ErrorMessageRewriter
    Friend Bridge As ShortcutManager
    Friend MultiCorder As MultiCorderStatus
    Friend ProgramSound As ProgramAudio
    Friend Transitions As TransitionStore
    Friend StreamSettings As StreamSettingsStore
    Friend Resolver As AppResolver
    Friend Monitor As AppMonitor
    Friend Gate As AppGate
    Friend Probe As AppProbe
    Friend Queue As AppQueue
    Friend Controller As ExternalController
    Friend Renderer As ProgramRenderer
    Friend Panels As PanelDock
    Friend Decoder As AppDecoder
    Friend Sink As AppSink
    Friend Source As AppSource
    Friend Activators As ActivatorStore
    Friend Profile As DataSourceCollection
    Friend Bundle As AppBundle
    Friend Session As AppSession
    ''' <summary>
    ''' Channel holds an SrtManager and is separate from Channels above, which holds an
    ''' InputSwitcher.
    ''' </summary>
    Friend Channel As SrtManager
    Friend Root As AppRoot
End Module
