''' <summary>
''' None and unknown are the same value: no codec known yet.
''' </summary>
Public Enum TSCodec
    None = 0
    unknown = 0
    H264
    HEVC
    HEVC_DirectCodec
    AAC
End Enum
