Public Class VCUtils
    ''' <summary>
    ''' Copies samplesPerChannel interleaved frames from src, starting at float index srcIndex, into
    ''' dst as one plane per channel: all of channel 0, then all of channel 1, and so on.
    ''' </summary>
    Public Shared Sub ConvertToPlanar(src() As Single, srcIndex As Integer, dst() As Single, samplesPerChannel As Integer, channels As Integer)
        For c As Integer = 0 To channels - 1
            Dim d As Integer = c * samplesPerChannel
            Dim s As Integer = srcIndex + c
            For i As Integer = 0 To samplesPerChannel - 1
                dst(d + i) = src(s)
                s += channels
            Next
        Next
    End Sub
End Class
