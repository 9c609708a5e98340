' Names the streaming types: FMLE at 0, FFMPEG at 10 and FFMPEG2 at 20.
Namespace calneRel
Public Enum StreamingType
    FMLE = 0
    FFMPEG = 10
    FFMPEG2 = 20
End Enum
End Namespace
