' Enumerations choosing a multi-corder's audio source and the recording format.
Namespace calneRel

Public Enum MultiCorderAudioSource
    ''' <summary>
    ''' Input is 0, so it is the default source for an unset variable.
    ''' </summary>
    Input = 0
    Master = 1
    None = 2
End Enum

Public Enum RecordingFormat
    AVI = 0
    MPEG2 = 1
    WMV = 2
    WMVStreaming = 3
    H264 = 4
    FFMPEG = 5
    VMIX = 6
End Enum

End Namespace
