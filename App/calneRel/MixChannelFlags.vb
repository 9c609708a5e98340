' Bit flags for audio mix channels, with one left and one right bit per channel, plus masks that
' group every left bit, every right bit or both.
Namespace calneRel
<Flags()> _
Public Enum MixChannelFlags
    None = 0
    Left = 1
    Right = 2

    HL = 4
    HR = 8

    AL = 16
    AR = 32

    BL = 64
    BR = 128

    CL = 256
    CR = 512

    DL = 1024
    DR = 2048

    EL = 4096
    ER = 8192

    FL = 16384
    FR = 32768

    GL = 65536
    GR = 131072

    ''' <summary>
    ''' The left bits sum to 87381; RightAll is each of them shifted up one bit, giving 174762.
    ''' </summary>
    LeftAll = 1 Or 4 Or 16 Or 64 Or 256 Or 1024 Or 4096 Or 16384 Or 65536
    RightAll = 2 Or 8 Or 32 Or 128 Or 512 Or 2048 Or 8192 Or 32768 Or 131072

    ''' <summary>
    ''' Together they set the low 18 bits, so All equals 262143.
    ''' </summary>
    All = LeftAll Or RightAll

End Enum


End Namespace
