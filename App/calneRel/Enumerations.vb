' Enumerations for display choice, safe-area overlays, multi-view layout and titles, SRT settings,
' position display and overlay mode. Most values are spaced in steps of ten, which leaves gaps
' between neighbours.
Namespace calneRel

Public Enum OutputDisplay
    Output = 0
    Preview = 10
    MultiView = 20
    ''' <summary>
    ''' Replay is 25, so it sits between MultiView and Input without changing their values.
    ''' </summary>
    Replay = 25
    Input = 30

End Enum


Public Enum SafeAreasType
    None = 0
    EBUSMPTE = 10
    EBUSMPTE43 = 20
    EDIT8090 = 30
    EDIT809043 = 32
    GRID3 = 33
    GRID4 = 40
    GRID16 = 160
    GRID32 = 320

    Square = 400
    Vertical = 402


End Enum


Public Enum MultiViewLayout
    Pro = 0
    Standard = 10

    Quad = 40
    Sixteen = 160

End Enum


Public Enum MultiViewTitleLocation
    Top = 0
    Bottom = 1

End Enum

Public Enum MultiViewTitleHeadings
    PreviewOutput = 0
    Input = 1

End Enum


''' <summary>
''' Disabled is 0, so an unset SRTStatus variable reads as Disabled.
''' </summary>
Public Enum SRTStatus
    Disabled = 0
    Enabled = 1
    EnabledAndConnected = 2
End Enum



Public Enum SRTType
    Caller = 0
    Listener = 1
    Rendezvous = 2
End Enum

Public Enum SRTVideoCodec
    H264 = 0
    HEVC = 1
End Enum

''' <summary>
''' Milliseconds is 0 and is therefore the default display type.
''' </summary>
Public Enum PositionDisplayType
    Milliseconds = 0
    Number = 1
    MillisecondsRounded = 2
    Replay = 3

End Enum

''' <summary>
''' No explicit values, so Fullscreen is 0 and is the default, and PictureInPicture is 1.
''' </summary>
Public Enum OverlayMode
    Fullscreen
    PictureInPicture
End Enum
End Namespace
