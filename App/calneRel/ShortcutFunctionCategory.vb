' Groups shortcut functions by area. Values rise in steps of 100, from General at 0 to Browser at
' 1400.
Namespace calneRel
Public Enum ShortcutFunctionCategory
    General = 0
    Audio = 100
    Transition = 200
    Output = 300
    Title = 400
    Input = 500
    Overlay = 600
    PlayList = 700
    Scripting = 800
    Replay = 900
    NDI = 1000
    PTZ = 1100
    Preset = 1200
    DataSources = 1300
    Browser = 1400
End Enum
End Namespace
