''' <summary>
''' H.264 encoder that hands the H.264 media type and device to MFEncoder.
''' </summary>
Public Class VC264Encoder
	Inherits MFEncoder
	Public Sub New(dev As VCDevice)
		MyBase.New(MediaFoundation.MFMediaType.H264, dev)
	End Sub
End Class
