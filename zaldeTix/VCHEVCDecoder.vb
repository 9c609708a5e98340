Public Class VCHEVCDecoder
    Inherits MFDecoder

    ''' <summary>
    ''' All decoding is done by MFDecoder. This class only selects the HEVC media type.
    ''' </summary>
    Public Sub New(dev As VCDevice, defFrameRate As Integer)
        MyBase.New(MediaFoundation.MFMediaType.HEVC, dev, defFrameRate)
    End Sub
End Class
