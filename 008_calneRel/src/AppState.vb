''' <summary>
''' No field is assigned here, so each holds Nothing until set; Filters is then Nothing rather than
''' an empty array.
''' </summary>
Friend Module AppState
    Friend Host As hh
    Friend Filters As InputFilter()
    Friend Channels As InputSwitcher
    Friend Clock As WebServer
    Friend Mixer As mzzzzzo
    Friend Router As lzzzzzz
    Friend Scheduler As ShaderSettingsXml
    Friend Logger As TraceLogger
    Friend Timer As ErrorMessageRewriter
    Friend Bridge As ShortcutManager
    Friend Dispatcher As MultiCorderStatus
    Friend Buffer As bf
    Friend Cache As TransitionStore
    Friend Registry As StreamSettingsStore
    Friend Resolver As qf
    Friend Monitor As nzzzzzg
    Friend Gate As kzzzzzt
    Friend Probe As lzzzzzq
    Friend Queue As jzzzzzk
    Friend Theme As ExternalController
    Friend Renderer As fr
    Friend Encoder As PanelDock
    Friend Decoder As qv
    Friend Sink As oo
    Friend Source As sn
    Friend Layout As i
    Friend Profile As DataSourceCollection
    Friend Bundle As ozzzzzr
    Friend Session As sj
    Friend Channel As SrtManager
    Friend Root As r
End Module
