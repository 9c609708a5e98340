' Enumerations for replay channel selection, replay device kind and replay controller keys.
Namespace calneRel
Public Enum ReplayChannelType
    ''' <summary>
    ''' No explicit values, so Current is 0, A is 1 and B is 2.
    ''' </summary>
    Current
    A
    B
End Enum

Public Enum ReplayDeviceType
    None
    Output
End Enum

''' <summary>
''' Each key is a distinct bit, so several keys can be held in one value with Or; None is zero.
''' </summary>
Public Enum ReplayControllerKeys
    None = 0
    A = 1
    B = 2
    C = 4
    D = 8
    E = 16
    F = 32
    G = 64
    H = 128
    I = 256
    J = 512
    K = 1024
    L = 2048
    M = 4096
    N = 8192
    O = 16384

End Enum

End Namespace
