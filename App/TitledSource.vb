Imports SlimDX.Direct3D9

''' <summary>
''' Source of one colour over the output size, with its title written over it when showTitle is set.
''' </summary>
Friend Class TitledSource
    Inherits EmptyVideoSource

    Private ReadOnly m_ShowTitle As Boolean
    Private ReadOnly m_KeepAlpha As Boolean
    Private m_Drawn As Color = Color.Empty
    Private m_DrawnTitle As String

    ''' <summary>
    ''' keepAlpha leaves the colour's alpha as it is; otherwise the colour is drawn opaque.
    ''' </summary>
    Public Sub New(ByVal guid As Guid, ByVal colour As Color, ByVal showTitle As Boolean, ByVal keepAlpha As Boolean)
        Me.AssignID(guid)
        m_ShowTitle = showTitle
        m_KeepAlpha = keepAlpha
        Me.Colour = colour
        Me._TextureHasChanged(AppState.Host.CreateColorTexture(Color.Black), Format.A8R8G8B8)
    End Sub

    ''' <summary>
    ''' Draws again only when the colour or the title changed since the last frame.
    ''' </summary>
    Public Overrides Sub Render()
        Dim target As calneRelTexture = Me.Texture
        Dim colour As Color = Me.Colour
        If Not m_KeepAlpha Then colour = Color.FromArgb(255, colour)
        Dim title As String = If(m_ShowTitle, Me.DisplayTitle, Nothing)
        If target IsNot Nothing AndAlso (colour <> m_Drawn OrElse title <> m_DrawnTitle) Then
            AppState.Host.Device.ColorFill(target.PrimarySurface, New SlimDX.Color4(colour))
            If title IsNot Nothing Then AppState.Host.DrawText(target, title)
            m_Drawn = colour
            m_DrawnTitle = title
            Me._ReadyToPresent(Size.Empty)
        End If
        MyBase.Render()
    End Sub
End Class
