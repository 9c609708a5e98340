' The replay part of the render host: the shader factory, the output frame rate, the audio latency
' and the full-range flag the replay channels and cameras use.
Partial Friend Class RenderHost

    Private m_ShaderCache As ShaderCache

    ''' <summary>
    ''' Makes the shaders inputs draw through (a()).
    ''' </summary>
    Public ReadOnly Property Shaders As ShaderCache
        Get
            If m_ShaderCache Is Nothing Then m_ShaderCache = New ShaderCache()
            Return m_ShaderCache
        End Get
    End Property

    ''' <summary>
    ''' The device decoders make their textures on.
    ''' </summary>
    Public ReadOnly Property DecoderDevice As SlimDX.Direct3D9.Device
        Get
            Return Me.Device
        End Get
    End Property

    ''' <summary>
    ''' The output frame rate (b: frame duration in 100 ns units).
    ''' </summary>
    Public ReadOnly Property FrameRate As VideoFormatItem
        Get
            Return VideoFormatItem.FromInterval(m_FrameInterval.Ticks, False)
        End Get
    End Property

    ''' <summary>
    ''' The audio output's latency in 100 ns units: two 10 ms blocks.
    ''' </summary>
    Public ReadOnly Property AudioLatency As Integer
        Get
            Return 200000
        End Get
    End Property

    Public Function GetAudioLatency() As Integer
        Return Me.AudioLatency
    End Function

    ''' <summary>
    ''' Whether pictures are drawn in full range (0-255) rather than video range.
    ''' </summary>
    Public ReadOnly Property IsFullRange As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The Direct3D 9Ex device where the host has one; the memory device is a plain one.
    ''' </summary>
    Public ReadOnly Property DeviceEx As SlimDX.Direct3D9.Device
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The output's present parameters, for render targets on other windows.
    ''' </summary>
    Public ReadOnly Property WindowPresentParameters As SlimDX.Direct3D9.PresentParameters
        Get
            Return Me.PresentParameters
        End Get
    End Property

End Class

''' <summary>
''' Makes VideoShader2s (AppState.Host.Shaders).
''' </summary>
Friend Class ShaderCache
    Public Function NewShader() As VideoShader2
        Return New VideoShader2()
    End Function
End Class
