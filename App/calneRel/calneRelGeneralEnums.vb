' Enumerations for capture video and audio connectors, deinterlacing, audio channel routing, alpha
' handling, audio drop and recording formats, aspect cropping, display methods, disableable
' buttons, alerts and desktop capture methods. Most enums give explicit values, grouped by the
' hardware families named in their comments. The rest count up from 0.
Namespace calneRel
Public Enum CaptureType
    [Default] = 0

    'Blackmagic
    Composite = 2
    SVideo = 3
    Component = 5
    HDMI = 6
    SDI = 7

    'Matrox
    DVI = 20

    'Datapath
    VGA = 30
End Enum

Public Enum CaptureAudioType
    [Default] = 0

    'Blackmagic
    HDMI = 10
    RCA = 20
    ''' <summary>
    ''' Embedded channel pairs step by 1 from 30. EmbeddedAllChannels jumps to 36.
    ''' </summary>
    Embedded12 = 30
    Embedded34 = 31
    Embedded56 = 32
    Embedded78 = 33
    EmbeddedAllChannels = 36
    XLR12 = 40
    XLR34 = 41
    XLRAllChannels = 42
    AESEBU12 = 50
    AESEBU34 = 51

End Enum

Public Enum DeinterlaceType
    None = 0
    Blend = 1
    Discard = 3
End Enum

Public Enum AudioChannelType
    Master = 0
    BusA = 10
    BusB = 20
    BusC = 21
    BusD = 22
    BusE = 23
    BusF = 24
    BusG = 25

    MA = 30
    MAB = 60
    MABC = 80
    MABCDEFG = 90
    FG = 100

End Enum

Public Enum AlphaChannel
    None
    Premultiplied
    Straight
End Enum

Public Enum AudioDropType
    Drop
    Resample
End Enum

Public Enum AudioRecordingFormat
    None
    WAV
End Enum


Public Enum AspectRatioCropType
    Original = 0
    Square = 1
    Vertical = 2
End Enum


Public Enum DisplayMethod
    [Auto] = 0
    LowLatency = 10
    Smooth = 20
    Legacy = 30
End Enum

''' <summary>
''' Each member is a distinct bit, so they combine with Or. For example, PlayPause Or Close gives
''' 10.
''' </summary>
<Flags>
Public Enum DisableButtonFlags
    None = 0
    Audio = 1
    PlayPause = 2
    [Loop] = 4
    Close = 8
End Enum

Public Enum AlertType
    None = 0
    Volume = 10
    FTB = 20
    Recording = 30
End Enum

Public Enum AlertAction
    None = 0
    Graphic = 10
End Enum

Public Enum DesktopCaptureWindowType
    [Default]
    GDI
    WindowsGraphicsCapture
    DWM
End Enum


End Namespace
