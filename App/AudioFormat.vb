Imports calneRel

''' <summary>
''' The layout of audio samples: rate, bits per sample, channels, sample type and channel layout.
''' </summary>
Friend Class AudioFormat

    Public ReadOnly SampleRate As Integer
    Public ReadOnly BitsPerSample As Integer
    Public ReadOnly Channels As Integer
    Public ReadOnly SampleType As AudioStreamSampleType
    Public ReadOnly ChannelLayout As AudioStreamChannelLayout

    Public Sub New(ByVal sampleRate As Integer, ByVal bitsPerSample As Integer, ByVal channels As Integer, ByVal sampleType As AudioStreamSampleType, ByVal channelLayout As AudioStreamChannelLayout)
        Me.SampleRate = sampleRate
        Me.BitsPerSample = bitsPerSample
        Me.Channels = channels
        Me.SampleType = sampleType
        Me.ChannelLayout = channelLayout
    End Sub

    ''' <summary>
    ''' Bytes of one sample of every channel: 2 channels of 32-bit floats give 8.
    ''' </summary>
    Public ReadOnly Property BlockAlign As Integer
        Get
            Return Channels * BitsPerSample \ 8
        End Get
    End Property

End Class
