Imports SlimDX.Direct3D9

''' <summary>
''' The pictures a decoder hands out for a stream: their media subtype and the texture format they
''' are shown in. H.264 is decoded to NV12 in system memory; HEVC to decoder surfaces, which are
''' 32-bit BGRA here.
''' </summary>
Friend Class SampleFormat

    Public Shared ReadOnly NV12 As New Guid("3231564E-0000-0010-8000-00AA00389B71")
    Public Shared ReadOnly ARGB32 As New Guid("00000015-0000-0010-8000-00AA00389B71")

    Public Shared ReadOnly H264 As New SampleFormat(NV12, Format.A8R8G8B8)
    Public Shared ReadOnly HEVC As New SampleFormat(ARGB32, Format.A8R8G8B8)

    Public ReadOnly MediaType As Guid
    Public ReadOnly SlimDXFormat As Format

    Public Sub New(ByVal mediaType As Guid, ByVal slimDXFormat As Format)
        Me.MediaType = mediaType
        Me.SlimDXFormat = slimDXFormat
    End Sub

End Class
