' Enumerations for audio stream sample types and channel layouts.
Namespace calneRel
Public Enum AudioStreamSampleType
    PCM
    [Float]
End Enum

Public Enum AudioStreamChannelLayout
    [Default]
    Surround = 10
End Enum
End Namespace
