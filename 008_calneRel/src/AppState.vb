''' <summary>
''' No field is assigned here, so each holds Nothing until set; Filters is then Nothing rather than
''' an empty array.
''' </summary>
Friend Module AppState
    Friend Host As RenderHost
    Friend Filters As InputFilter()
    Friend Channels As InputSwitcher
    Friend Clock As WebServer
    Friend Mixer As AppMixer
    Friend Router As AppRouter
    Friend Scheduler As ShaderSettingsXml
    Friend Logger As TraceLogger
    Friend Timer As ErrorMessageRewriter
    Friend Bridge As ShortcutManager
    Friend Dispatcher As MultiCorderStatus
    Friend Buffer As ProgramAudio
    Friend Cache As TransitionStore
    Friend Registry As StreamSettingsStore
    Friend Resolver As AppResolver
    Friend Monitor As AppMonitor
    Friend Gate As AppGate
    Friend Probe As AppProbe
    Friend Queue As AppQueue
    Friend Theme As ExternalController
    Friend Renderer As ProgramRenderer
    Friend Encoder As PanelDock
    Friend Decoder As AppDecoder
    Friend Sink As AppSink
    Friend Source As AppSource
    Friend Layout As i
    Friend Profile As DataSourceCollection
    Friend Bundle As AppBundle
    Friend Session As AppSession
    Friend Channel As SrtManager
    Friend Root As r
End Module
