''' <summary>
''' The base members the mix and call inputs use: the input's aspect ratio and chroma key as the
''' mix draws it, the shader it is drawn with, and whether it renders into its own render target.
''' </summary>
Partial Friend MustInherit Class CallPanelBase

    ''' <summary>
    ''' The input's picture aspect ratio; a render-target copy takes it from its source.
    ''' </summary>
    Public PictureAspectRatio As calneRel.InputAspectRatioType

    ''' <summary>
    ''' The interlaced field order of the input's picture; a render-target copy takes its source's.
    ''' </summary>
    Public PictureFieldOrder As calneRel.FieldOrder

    ''' <summary>
    ''' True while the input's picture is chroma keyed.
    ''' </summary>
    Public IsChromaKeyed As Boolean

    Private m_VideoShader As VideoShader2
    Private m_OwnTarget As Boolean

    ''' <summary>
    ''' The shader the input's picture is drawn with (general: every input has one).
    ''' </summary>
    Public ReadOnly Property VideoShader As VideoShader2
        Get
            If m_VideoShader Is Nothing AndAlso AppState.Host IsNot Nothing Then m_VideoShader = AppState.Host.Shaders.NewShader()
            Return m_VideoShader
        End Get
    End Property

    ''' <summary>
    ''' Marks the input as drawing into a render target of its own, of the output size.
    ''' </summary>
    Friend Sub e(ByVal ownTarget As Boolean)
        m_OwnTarget = ownTarget
    End Sub

End Class

''' <summary>
''' The base members the call input uses (general: every input has them): its triggers, the outputs
''' its frames go to, its audio stream and format, and the video output it feeds.
''' </summary>
Partial Friend MustInherit Class CallPanelBase

    ''' <summary>
    ''' Raised on the input's events (call connected, …); Nothing while no trigger is set.
    ''' </summary>
    Public Trigger As InputTrigger

    ''' <summary>
    ''' The outputs the input's frames are handed to; Nothing while it feeds none.
    ''' </summary>
    Protected m_Sink As SinkRegistry

    ''' <summary>
    ''' The name of the video output the input feeds, shown on its panel; Nothing while none.
    ''' </summary>
    Protected m_VideoOutputName As String

    Private m_AudioStream As AudioStream

    Public ReadOnly Property OutputID As Guid
        Get
            Return Me.ID
        End Get
    End Property

    ''' <summary>
    ''' The format the input's sound is mixed in: 48 kHz 32-bit float stereo.
    ''' </summary>
    Public ReadOnly Property OutputFormat As AudioFormat
        Get
            Return New AudioFormat(48000, 32, 2, calneRel.AudioStreamSampleType.Float, calneRel.AudioStreamChannelLayout.Default)
        End Get
    End Property

    ''' <summary>
    ''' The input's audio stream, in the output format.
    ''' </summary>
    Public Function GetAudioStream() As AudioStream
        If m_AudioStream Is Nothing Then m_AudioStream = New AudioStream With {.Format = Me.OutputFormat}
        Return m_AudioStream
    End Function

    ''' <summary>
    ''' Shows the name of the video output the input feeds at the bottom of its panel.
    ''' </summary>
    Protected Sub AddVideoSourcePanel(ByVal p As Panel)
        p.Controls.Add(New Label With {.Text = m_VideoOutputName, .Dock = DockStyle.Bottom, .ForeColor = Color.White, .Height = 16})
    End Sub

End Class
