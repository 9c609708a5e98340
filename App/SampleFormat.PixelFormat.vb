Imports PhoenixLibrary
Imports SlimDX.Direct3D9

' SampleFormat's pixel format: a call decoder's surface format as a pixel format.
Partial Friend Class SampleFormat

    Public Const SquarePixels As Single = 1

    ''' <summary>
    ''' The decoder's native format (ARGB or NV12).
    ''' </summary>
    Public ReadOnly PixelFormat As NativeFormats

End Class
