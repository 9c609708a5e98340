' Names WMV codec versions. Values start at 1, so 0 matches no member.
Namespace calneRel
Public Enum WMVCodec
    WMV1 = 1
    WMV2 = 2
    WMV3 = 3
End Enum
End Namespace
