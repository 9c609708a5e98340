''' <summary>
''' H.264 decoder that hands the H.264 media type, device and default frame rate to MFDecoder.
''' </summary>
Public Class VC264Decoder
	Inherits MFDecoder

	Public Sub New(dev As VCDevice, defFrameRate As Integer)
		MyBase.New(MediaFoundation.MFMediaType.H264, dev, defFrameRate)
	End Sub
End Class
