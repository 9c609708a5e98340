''' <summary>
''' Video format enum; Unknown is 0, the default uninitialized value.
''' </summary>
Friend Enum VideoFormat2 As Integer
    Unknown = 0
    Ntsc = 1
    Pal = 2
    Secam = 3
    Hd720 = 4
    Hd1080 = 5
    Uhd2160 = 6
End Enum
