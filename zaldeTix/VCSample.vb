''' <summary>
''' Interleaved float samples. Timestamp is in the unit its producer states.
''' </summary>
Public Class VCSample
    Public Samples() As Single
    Public SamplesPerChannel As Integer
    Public Channels As Integer
    Public SampleRate As Integer
    Public Timestamp As Long

    Public Sub New(samplesPerChannel As Integer, channels As Integer, sampleRate As Integer)
        ReDim Samples(samplesPerChannel * channels - 1)
        Me.SamplesPerChannel = samplesPerChannel
        Me.Channels = channels
        Me.SampleRate = sampleRate
    End Sub
End Class
