''' <summary>
''' Plain settings for TSEncoder, whose constructor validates them and may raise both bandwidth
''' fields to their minimums.
''' </summary>
Public Class TSFormat
    Public VideoCodec As TSCodec
    Public Size As VCSize
    Public FrameRate As Integer
    Public VideoBandwidth As Integer
    Public VideoProfile As Integer
    Public AudioCodec As TSCodec
    Public SampleRate As Integer
    Public Channels As Integer
    Public AudioBandwidth As Integer
    Public KeyFrameInterval As Integer
End Class
