''' <summary>
''' Supplies a named output format and an MPEG writer for it. BaseCodec holds a name and file
''' extension set once at construction, and ToString shows the name. MpegWriter opens a FileMuxer on
''' the given file when built, forwards each audio and video write to it with derived time values,
''' and disposes it before the base class does its own cleanup. GetFormats offers the one format it
''' handles.
''' </summary>
Friend MustInherit Class BaseCodec
    Private _name As String
    Private _extension As String

    Public Sub New(ByVal name As String, ByVal extension As String)
        _name = name
        _extension = extension
    End Sub

    Public ReadOnly Property Name As String
        Get
            Return _name
        End Get
    End Property

    Public ReadOnly Property Extension As String
        Get
            Return _extension
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return Me.Name
    End Function
End Class

Friend Class MpegWriter
    Inherits OutputWriter

    Private muxer As FileMuxer

    Public Sub New(ByVal fileName As String, ByVal target As OutputTarget, ByVal format As BaseCodec)
        MyBase.New(fileName, target, format)
        muxer = New FileMuxer(fileName, False)
    End Sub

    Protected Overrides Sub DisposeInternal(ByVal disposing As Boolean)
        ' Setting the field to Nothing after Dispose makes a later disposal skip the muxer instead
        ' of disposing it twice.
        If muxer IsNot Nothing Then
            muxer.Dispose()
            muxer = Nothing
        End If
        MyBase.DisposeInternal(disposing)
    End Sub

    Public Overrides Sub WriteAudio(ByVal b() As Byte, ByVal timestamp As Long)
        ' Sends timestamp plus 1000000 and timestamp itself, so 0 becomes 1000000 and 0; under
        ' default overflow checking a negative timestamp makes the last CULng throw
        ' OverflowException.
        muxer.WriteAudio(b, CULng(timestamp + 1000000L), CULng(timestamp))
    End Sub

    Public Overrides Sub WriteFrame(ByVal b() As Byte, ByVal len As Integer, ByVal timestamp As Long)
        muxer.WriteVideo(b, len, CULng(timestamp + 1000000L), CULng(timestamp + 1000000L), CULng(timestamp))
    End Sub

    Public Shared Function GetFormats() As BaseCodec()
        Dim T(0) As BaseCodec
        T(0) = New MpegWriter.Mpeg2Format
        Return T
    End Function

    Public Overrides Function CreateAudioSilence() As Byte()
        ' Byte(1919) allocates 1920 bytes, all zero.
        Return New Byte(1919) {}
    End Function

    Private Class Mpeg2Format
        Inherits BaseCodec
        Public Sub New()
            MyBase.New("MPEG2", ".mpg")
        End Sub
    End Class
End Class
