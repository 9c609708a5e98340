' Enumerations for the shared surface pixel format and the output aspect ratio choice.
Namespace calneRel

Public Enum SharedSurfaceFormat
    ARGB = 0

End Enum


Public Enum OutputAspectRatioType
    ''' <summary>
    ''' Normal is 0, so an unset variable of this type reads as Normal.
    ''' </summary>
    Widescreen = 1
    Normal = 0
    Anamorphic = 2
    Custom = 3

End Enum


End Namespace
