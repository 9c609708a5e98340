' Names video file formats with gapped values. MP4 is 80, not the next step after MPG at 30.
Namespace calneRel
Public Enum VideoFileFormat
    AVI = 0
    MKV = 10
    TS = 20
    MPG = 30
    MP4 = 80
End Enum
End Namespace
