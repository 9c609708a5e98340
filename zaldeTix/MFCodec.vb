' Stand-in for the Media Foundation codec lookup (MFTEnumEx over the installed encoders and
' decoders), which exists only on Windows. It answers for the codecs MFEncoder and MFDecoder carry
' here: H.264 and HEVC, in system memory, with or without a device.

''' <summary>
''' Tells whether a video encoder (decoder = False) or decoder for the subtype is available.
''' </summary>
Public Class MFCodec
    Public Shared Function IsVideoCodecAvailable(subtype As Guid, decoder As Boolean, hardware As Boolean) As Boolean
        Return subtype = MediaFoundation.MFMediaType.H264 OrElse subtype = MediaFoundation.MFMediaType.HEVC
    End Function
End Class
