Namespace MediaFoundation
    ''' <summary>
    ''' Media Foundation video subtypes (FOURCC-based GUIDs).
    ''' </summary>
    Public Class MFMediaType
        Public Shared ReadOnly H264 As New Guid("34363248-0000-0010-8000-00aa00389b71")
        Public Shared ReadOnly HEVC As New Guid("43564548-0000-0010-8000-00aa00389b71")
    End Class
End Namespace
