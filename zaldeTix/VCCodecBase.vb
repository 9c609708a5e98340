''' <summary>
''' Compressed frames come from CreateFrame, are filled by the caller and handed back through
''' WriteFrame; False means the decoder is full and the frame should be offered again. Decoded
''' frames come out of ReadFrame, and the caller releases both kinds.
''' </summary>
Public MustInherit Class VCVideoDecoderBase
    Inherits VCBase

    Public MustOverride Function CreateFrame(len As Integer) As VCFrame
    Public MustOverride Function WriteFrame(f As VCFrame) As Boolean
    Public MustOverride Function ReadFrame(ByRef f As VCFrame) As Boolean
End Class

''' <summary>
''' Uncompressed frames come from GetFrame and go in through WriteFrame (the caller keeps its
''' reference); encoded frames come out of ReadFrame and are released by the caller.
''' </summary>
Public MustInherit Class VCVideoEncoderBase
    Inherits VCBase

    Public MustOverride Sub Initialize(profile As VCVideoProfile)
    Public MustOverride Function GetFrame() As VCFrame
    Public MustOverride Function WriteFrame(f As VCFrame) As Boolean
    Public MustOverride Function ReadFrame(ByRef f As VCFrame) As Boolean
    Public MustOverride Sub ForceKeyFrame()
End Class

''' <summary>
''' Encoded packets go in with a timestamp in samples; decoded samples come out of ReadSamples,
''' Nothing when none are ready.
''' </summary>
Public MustInherit Class VCAudioDecoderBase
    Inherits VCBase

    Public MustOverride Function WriteSamples(buf As IntPtr, offset As Integer, len As Integer, pts As Long) As Boolean
    Public MustOverride Function ReadSamples() As VCSample
End Class

''' <summary>
''' Interleaved float samples go in; encoded packets come out of ReadSamples, Nothing when none
''' are ready.
''' </summary>
Public MustInherit Class VCAudioEncoderBase
    Inherits VCBase

    Public MustOverride Function WriteSamples(s As VCSample) As Boolean
    Public MustOverride Function ReadSamples() As VCData
End Class
