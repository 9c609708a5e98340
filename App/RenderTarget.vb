Imports SlimDX.Direct3D9

''' <summary>
''' A picture shown on a window (the replay multiview): GetSurface gives the back buffer of the
''' window's size (Size), ReturnSurface gives it back, Present shows it on the window; Resize follows
''' the window's size. Over the memory renderer the window shows the buffer as its background.
''' </summary>
Friend Class RenderTarget
    Implements IDisposable

    Private ReadOnly m_Control As Control
    Private ReadOnly m_Device As Device
    Private m_Surface As Surface
    Private m_Size As Size

    Public Sub New(ByVal control As Control, ByVal name As String, ByVal device As Device, ByVal size As Size)
        m_Control = control
        m_Device = device
        m_Size = size
        m_Surface = Surface.CreateRenderTarget(device, size.Width, size.Height, Format.X8R8G8B8, MultisampleType.None, 0, False)
    End Sub

    Public ReadOnly Property Size As Size
        Get
            Return m_Size
        End Get
    End Property

    Public Sub Resize()
        Dim size As Size = m_Control.ClientSize
        If size.Width <= 0 OrElse size.Height <= 0 OrElse size = m_Size Then Return
        SyncLock Me
            m_Surface.Dispose()
            m_Size = size
            m_Surface = Surface.CreateRenderTarget(m_Device, size.Width, size.Height, Format.X8R8G8B8, MultisampleType.None, 0, False)
        End SyncLock
    End Sub

    Public Function GetSurface() As Surface
        Threading.Monitor.Enter(Me)
        Return m_Surface
    End Function

    Public Sub ReturnSurface(ByVal surface As Surface)
        Threading.Monitor.Exit(Me)
    End Sub

    Public Sub Present()
        Dim frame As Bitmap
        SyncLock Me
            Using stream As SlimDX.DataStream = Surface.ToStream(m_Surface, ImageFileFormat.Bmp)
                frame = New Bitmap(Image.FromStream(stream))
            End Using
        End SyncLock
        If m_Control.IsDisposed OrElse Not m_Control.IsHandleCreated Then
            frame.Dispose()
            Return
        End If
        m_Control.BeginInvoke(New MethodInvoker(Sub()
                                                    Dim old As Image = m_Control.BackgroundImage
                                                    m_Control.BackgroundImageLayout = ImageLayout.Stretch
                                                    m_Control.BackgroundImage = frame
                                                    If old IsNot Nothing Then old.Dispose()
                                                End Sub))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Surface.Dispose()
    End Sub

End Class

''' <summary>
''' A render target on a Direct3D 9Ex device.
''' </summary>
Friend Class D3D9ExRenderTarget
    Inherits RenderTarget

    Public Sub New(ByVal control As Control, ByVal name As String, ByVal device As Device, ByVal size As Size, ByVal vsync As Boolean, ByVal format As Format)
        MyBase.New(control, name, device, size)
    End Sub
End Class

''' <summary>
''' A render target on a Direct3D 9 device with the output's present parameters.
''' </summary>
Friend Class D3D9RenderTarget
    Inherits RenderTarget

    Public Sub New(ByVal control As Control, ByVal name As String, ByVal device As Device, ByVal parameters As PresentParameters, ByVal size As Size, ByVal vsync As Boolean)
        MyBase.New(control, name, device, size)
    End Sub
End Class
