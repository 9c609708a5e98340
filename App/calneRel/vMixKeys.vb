Namespace calneRel
''' <summary>
''' What triggers a shortcut. Keyboard keys keep the numbers of System.Windows.Forms.Keys, so a key
''' press converts with CType. Controller keys are grouped by name prefix (MIDI, Joystick, Surface,
''' Replay for the ShuttlePro), which the shortcut list filters on. Default shortcut lines store
''' the number.
''' </summary>
Public Enum vMixKeys
    None = 0
    Back = 8
    Tab = 9
    [Return] = 13
    Pause = 19
    Escape = 27
    Space = 32
    PageUp = 33
    PageDown = 34
    [End] = 35
    Home = 36
    Left = 37
    Up = 38
    Right = 39
    Down = 40
    Insert = 45
    Delete = 46
    D0 = 48
    D1 = 49
    D2 = 50
    D3 = 51
    D4 = 52
    D5 = 53
    D6 = 54
    D7 = 55
    D8 = 56
    D9 = 57
    A = 65
    B = 66
    C = 67
    D = 68
    E = 69
    F = 70
    G = 71
    H = 72
    I = 73
    J = 74
    K = 75
    L = 76
    M = 77
    N = 78
    O = 79
    P = 80
    Q = 81
    R = 82
    S = 83
    T = 84
    U = 85
    V = 86
    W = 87
    X = 88
    Y = 89
    Z = 90
    NumPad0 = 96
    NumPad1 = 97
    NumPad2 = 98
    NumPad3 = 99
    NumPad4 = 100
    NumPad5 = 101
    NumPad6 = 102
    NumPad7 = 103
    NumPad8 = 104
    NumPad9 = 105
    Multiply = 106
    Add = 107
    Subtract = 109
    [Decimal] = 110
    Divide = 111
    F1 = 112
    F2 = 113
    F3 = 114
    F4 = 115
    F5 = 116
    F6 = 117
    F7 = 118
    F8 = 119
    F9 = 120
    F10 = 121
    F11 = 122
    F12 = 123

    MIDINoteOn = 1000
    MIDINoteOff = 1001
    MIDIControlChange = 1002

    JoystickButton = 2000
    JoystickButtonUp = 2001

    SurfaceButton = 3000

    ReplayShuttle = 4000
    ReplayJog = 4001
    ReplayButton = 4002

    Voice = 5000
End Enum
End Namespace
