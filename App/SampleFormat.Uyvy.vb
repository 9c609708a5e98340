Imports SlimDX.Direct3D9

' SampleFormat's UYVY formats: the formats replay frames are read and decoded in.
Partial Friend Class SampleFormat

    Public Shared ReadOnly UYVY As New Guid("59565955-0000-0010-8000-00AA00389B71")

    ''' <summary>
    ''' Frames of VMXAVI sessions: UYVY, 2 bytes a pixel, as the codec stand-in decodes them.
    ''' </summary>
    Public Shared ReadOnly VmxAvi As New SampleFormat(UYVY, Format.UYVY)

    ''' <summary>
    ''' Frames of MPEG sessions, decoded to the same UYVY layout.
    ''' </summary>
    Public Shared ReadOnly Mpeg As New SampleFormat(UYVY, Format.UYVY)

    ''' <summary>
    ''' Set when the frames are to be drawn without a colour conversion of their own.
    ''' </summary>
    Public m As Boolean

    ''' <summary>
    ''' A format named by its texture format; a call decoder's native format (ARGB or NV12) uses
    ''' the same numbers and is kept as PixelFormat.
    ''' </summary>
    Public Sub New(ByVal slimDXFormat As Format)
        Me.New(If(slimDXFormat = Format.UYVY, UYVY, If(CInt(slimDXFormat) = PhoenixLibrary.NativeFormats.NV12, NV12, ARGB32)), slimDXFormat)
        PixelFormat = CType(CInt(slimDXFormat), PhoenixLibrary.NativeFormats)
    End Sub

    ''' <summary>
    ''' The texture format.
    ''' </summary>
    Public ReadOnly Property TextureFormat As Format
        Get
            Return SlimDXFormat
        End Get
    End Property

    ''' <summary>
    ''' Bytes a pixel: 2 for UYVY, 4 otherwise.
    ''' </summary>
    Public ReadOnly Property BytesPerPixel As Integer
        Get
            If SlimDXFormat = Format.UYVY Then Return 2
            Return 4
        End Get
    End Property

End Class
