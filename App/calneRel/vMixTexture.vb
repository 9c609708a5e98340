' Wraps a Direct3D9 texture and keeps its size, format and level-0 surface, a half-texel offset
' per axis, and settable blank and color flags. Both constructors build the base texture, then
' call Init, which caches the first surface level and fills default-pool textures with black.
' ToBitmap copies that surface through a render target into system memory and decodes it as a BMP
' into a GDI+ bitmap.
Imports SlimDX.Direct3D9
Namespace calneRel
Public Class calneRelTexture
    Inherits Texture
    Private _width As Integer
    Private _height As Integer
    ''' <summary>
    ''' Four entries; Init sets only the first two (X, then Y), so the last two stay zero.
    ''' </summary>
    Private _vertexOffset As Single() = New Single(3) {0.0F, 0.0F, 0.0F, 0.0F}
    Private _format As Format
    Private _surface As Surface
    Private _blank As Boolean = True
    Private _iscolor As Boolean = False
    Public ExtraTextures As vMixTexture()
    Public OffscreenFormat As Format
    Public Property Blank() As Boolean
        Get
            Return _blank
        End Get
        Set(ByVal value As Boolean)
            _blank = value
        End Set
    End Property
    Public Property IsColor() As Boolean
        Get
            Return _iscolor
        End Get
        Set(ByVal value As Boolean)
            _iscolor = value
        End Set
    End Property
    Public Sub New(ByVal device As Device, ByVal width As Integer, ByVal height As Integer, ByVal levelCount As Integer, ByVal usage As Usage, ByVal format As Format, ByVal pool As Pool)
        MyBase.New(device, width, height, levelCount, usage, format, pool)
        ' Only default-pool textures are filled with black in Init, since ColorFill works on
        ' default-pool surfaces.
        If pool = SlimDX.Direct3D9.Pool.[Default] Then
            Init(device, width, height, format, True)
        Else
            Init(device, width, height, format, False)
        End If
    End Sub

    Public Sub New(ByVal device As Device, ByVal width As Integer, ByVal height As Integer, ByVal levelCount As Integer, ByVal usage As Usage, ByVal format As Format, ByVal pool As Pool, ByRef sharedHandle As IntPtr)
        MyBase.New(device, width, height, levelCount, usage, format, pool, sharedHandle)
        ' Textures built with a shared handle are never cleared, whatever pool is passed.
        Init(device, width, height, format, False)
    End Sub

    ''' <summary>
    ''' Returns the stored array itself, so a caller's writes change the offsets this texture holds.
    ''' </summary>
    Public ReadOnly Property VertexOffset() As Single()
        Get
            Return _vertexOffset
        End Get
    End Property

    Public ReadOnly Property Format() As Format
        Get
            Return _format
        End Get
    End Property

    Public ReadOnly Property PrimarySurface() As Surface
        Get
            Return _surface
        End Get
    End Property

    Public ReadOnly Property Rectangle() As Rectangle
        Get
            Return New Rectangle(0, 0, _width, _height)
        End Get
    End Property

    Private Sub Init(ByVal device As Device, ByVal width As Integer, ByVal height As Integer, ByVal format As Format, ByVal isDefaultPool As Boolean)
        _surface = Me.GetSurfaceLevel(0)
        _width = width
        _height = height
        _format = format
        ' Half a texel against the last index on that axis, for example width 1921 gives 0.5 /
        ' 1920, about 0.00026.
        _vertexOffset(0) = 0.5F / (_width - 1)
        _vertexOffset(1) = 0.5F / (_height - 1)
        If isDefaultPool Then
            device.ColorFill(_surface, New SlimDX.Color4(Color.Black))
        End If
    End Sub

    Public ReadOnly Property Width() As Integer
        Get
            Return _width
        End Get
    End Property

    Public ReadOnly Property Height() As Integer
        Get
            Return _height
        End Get
    End Property

    Public Function ToBitmap() As Bitmap
        ' StretchRectangle into this X8R8G8B8 render target converts the texture's format, and
        ' GetRenderTargetData then needs a system-memory surface of the same size and format.
        Using tempSurface As Surface = Surface.CreateRenderTarget(_surface.Device, _width, _height, SlimDX.Direct3D9.Format.X8R8G8B8, MultisampleType.None, 0, False)
            Using offScreenSurface As Surface = Surface.CreateOffscreenPlain(_surface.Device, _width, _height, SlimDX.Direct3D9.Format.X8R8G8B8, Pool.SystemMemory)
                _surface.Device.StretchRectangle(_surface, tempSurface, TextureFilter.Linear)
                _surface.Device.GetRenderTargetData(tempSurface, offScreenSurface)
                Using stream As SlimDX.DataStream = Surface.ToStream(offScreenSurface, ImageFileFormat.Bmp)
                    Using img As Image = Image.FromStream(stream)
                        ' Building a new Bitmap from the image copies its pixels, so the result
                        ' remains usable after the image and stream are disposed.
                        Return New Bitmap(img)
                    End Using
                End Using
            End Using
        End Using
    End Function
End Class
End Namespace
