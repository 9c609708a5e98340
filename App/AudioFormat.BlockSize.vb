' AudioFormat's block size: the size of a 10 ms block.
Partial Friend Class AudioFormat

    ''' <summary>
    ''' Bytes of 10 ms: 1920 for 16-bit stereo at 48 kHz, 7680 for 32-bit four channels.
    ''' </summary>
    Public ReadOnly Property BlockSize As Integer
        Get
            Return SampleRate \ 100 * BlockAlign
        End Get
    End Property

End Class
