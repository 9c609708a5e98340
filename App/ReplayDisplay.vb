' Wraps a host control in a Direct3D9 render target, presents textures by stretching them into the
' target's back buffer, and re-raises the control's mouse clicks as MouseClicked.
Imports SlimDX.Direct3D9

Class ReplayDisplay
    Inherits DisposableBase

    Private WithEvents m_Control As Control
    Private _handle As IntPtr
    Private _target As RenderTarget
    Private _size As Size

    Public Delegate Sub ClickHandler(ByVal sender As Object, ByVal e As MouseEventArgs)

    Public Event MouseClicked As ClickHandler

    Public Sub New(ByVal displaySize As Size, ByVal host As Control)
        MyBase.New()
        _size = displaySize
        _handle = host.Handle
        m_Control = host

        ' Uses the Direct3D9Ex device when the host has one; otherwise it falls back to the plain
        ' device with the host's window present parameters.
        If AppState.Host.DeviceEx IsNot Nothing Then
            _target = New D3D9ExRenderTarget(host, "Replay", AppState.Host.DeviceEx, _size, True, SlimDX.Direct3D9.Format.X8R8G8B8)
        Else
            _target = New D3D9RenderTarget(host, "Replay", AppState.Host.Device, AppState.Host.WindowPresentParameters, _size, True)
        End If
    End Sub

    Protected Sub Clicked(ByVal e As MouseEventArgs)
        RaiseEvent MouseClicked(Me, e)
    End Sub

    Protected Overrides Sub DisposeInternal(ByVal disposing As Boolean)
        If _target IsNot Nothing Then
            AppHost.ReleaseAfterFrame(_target)
            _target = Nothing
        End If

        m_Control = Nothing

        MyBase.DisposeInternal(disposing)
    End Sub

    Public ReadOnly Property RequestedSize As Size
        Get
            Return _size
        End Get
    End Property

    Public ReadOnly Property ActualSize As Size
        Get
            ' Falls back to the requested size once the target has been released.
            Dim target As RenderTarget = _target
            If target IsNot Nothing Then Return target.Size
            Return _size
        End Get
    End Property

    Public Sub ResizeTarget()
        Dim target As RenderTarget = _target
        If target IsNot Nothing Then target.Resize()
    End Sub

    Public Sub PresentTexture(ByVal texture As calneRel.calneRelTexture)
        ' Nothing is drawn while the window is hidden. The texture is stretched with linear
        ' filtering, and the surface is returned in Finally so it goes back even when
        ' StretchRectangle throws.
        If WindowApi.IsWindowVisible(_handle) Then
            ' _target is read once, so the null check and the use see the same object even if
            ' DisposeInternal clears the field.
            Dim target As RenderTarget = _target

            If target IsNot Nothing Then
                Dim backBuffer As Surface = target.GetSurface()

                Try
                    AppState.Host.Device.StretchRectangle(texture.PrimarySurface, backBuffer, TextureFilter.Linear)
                Finally
                    target.ReturnSurface(backBuffer)
                End Try

                target.Present()
            End If
        End If
    End Sub

    Private Sub OnControlMouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles m_Control.MouseClick
        Clicked(e)
    End Sub

End Class
