Namespace calneRel.NDI
    ''' <summary>
    ''' The receiver of one NDI source: connects when made, gives the source's frames as they come,
    ''' and lets go of the source when disposed.
    ''' </summary>
    Public Class NDIReceive
        Implements IDisposable

        Protected m_Instance As IntPtr
        Private ReadOnly m_Source As NDISource

        ''' <summary>
        ''' Fails with NDIException when the source is not found.
        ''' </summary>
        Public Sub New(ByVal s As NDISource, ByVal preferUYVY As Boolean)
            m_Source = s.Clone()
            m_Instance = NDIUnmanaged.NDIlib_recv_create(s.Name, s.IPAddress, preferUYVY)
            If m_Instance = IntPtr.Zero Then Throw New NDIException("Could not connect to " & s.DisplayName)
        End Sub

        Public ReadOnly Property Source As NDISource
            Get
                Return m_Source
            End Get
        End Property

        ''' <summary>
        ''' The next frame, waiting up to timeout ms; Nothing when none came.
        ''' </summary>
        Public Function CaptureVideo(ByVal timeout As Integer) As NDIFrame
            Return NDIUnmanaged.NDIlib_recv_capture_video(m_Instance, timeout)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            If m_Instance <> IntPtr.Zero Then NDIUnmanaged.NDIlib_recv_destroy(m_Instance)
            m_Instance = IntPtr.Zero
        End Sub
    End Class
End Namespace
