' Shortcut filter choices; All is 0, and each device kind steps up by 10.
Namespace calneRel
Public Enum ShortcutFilter
    All = 0
    Keyboard = 10
    MIDI = 20
    Joystick = 30
    Surface = 40
    ShuttlePro = 50
End Enum
End Namespace
