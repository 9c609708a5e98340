Imports SlimDX.Direct3D9

''' <summary>
''' A decoded picture on a Direct3D surface, of the given size. Release hands it back to its owner,
''' which frees the surface; a frame with no owner is left as it is.
''' </summary>
Friend Class vMixD3D9Frame

    Private ReadOnly m_Surface As Surface
    Private ReadOnly m_Size As Size
    Private m_Owner As ID3D9FrameOwner

    Public Sub New(ByVal surface As Surface, ByVal size As Size)
        m_Surface = surface
        m_Size = size
    End Sub

    Public ReadOnly Property Surface As Surface
        Get
            Return m_Surface
        End Get
    End Property

    Public ReadOnly Property Size As Size
        Get
            Return m_Size
        End Get
    End Property

    Public Sub SetOwner(ByVal owner As ID3D9FrameOwner)
        m_Owner = owner
    End Sub

    Public Sub Release()
        Dim owner As ID3D9FrameOwner = m_Owner
        If owner IsNot Nothing Then owner.ReleaseFrame(Me)
    End Sub

End Class
