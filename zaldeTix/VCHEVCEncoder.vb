Public Class VCHEVCEncoder
    Inherits MFEncoder

    ''' <summary>
    ''' All encoding is done by MFEncoder. This class only selects the HEVC media type.
    ''' </summary>
    Public Sub New(dev As VCDevice)
        MyBase.New(MediaFoundation.MFMediaType.HEVC, dev)
    End Sub
End Class
