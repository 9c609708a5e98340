' Enumerations for replay settings (version, file format, channel mode, audio sources) and for
' production clock types and display formats.
Namespace calneRel.Replay
Public Enum ReplayVersion
    Version1 = 1
    Version2 = 2
End Enum

Public Enum ReplayFileFormat
    MPEG
    VMXAVI
End Enum

Public Enum ReplayChannelMode
    AB
    A
    B
End Enum

Public Enum ReplayAudioSource
    Camera1
    Camera2
    Camera3
    Camera4
    Camera5
    Camera6
    Camera7
    Camera8
    ''' <summary>
    ''' Master and Follow sit at 100 and 200, apart from the camera values 0 to 7.
    ''' </summary>
    Master = 100
    Follow = 200
End Enum

Public Enum ReplayMasterAudioChannels
    Master
    MA
    BusA
    BusB
    BusC
    BusD
    BusE
    BusF
    BusG
    FG = 30
End Enum

End Namespace


Namespace calneRel.ProductionClocks
Public Enum ProductionClockType
    Clock = 1
    [Event]
    Recording
    Streaming
End Enum

Public Enum ProductionClockFormat
    Fractions
    Seconds = 2
    Minutes = 1
End Enum
End Namespace
