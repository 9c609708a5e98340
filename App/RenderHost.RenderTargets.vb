Imports SlimDX.Direct3D9

''' <summary>
''' The render host's part for inputs drawn from other inputs (the mix): render-target textures and
''' copies of an input, the draw levels by aspect ratio, and the adapter.
''' </summary>
Partial Friend Class RenderHost

    ''' <summary>
    ''' A render-target texture of the output size.
    ''' </summary>
    Public Function CreateRenderTarget() As calneRelTexture
        Return New calneRelTexture(m_Device, m_PresentParameters.BackBufferWidth, m_PresentParameters.BackBufferHeight, 1, Usage.RenderTarget, Format.A8R8G8B8, Pool.Default)
    End Function

    ''' <summary>
    ''' A copy of an input in a render target of the output size, filled by DrawInput.
    ''' </summary>
    Public Function CreateInputCopy() As InputCopy
        Return New InputCopy(Me.CreateRenderTarget())
    End Function

    ''' <summary>
    ''' The draw levels for an input of the given aspect ratio on an output of the other: the
    ''' pictures are placed by their matrices here, so the levels are those of DrawLevels.
    ''' </summary>
    Public Function DrawLevelsFor(ByVal inputAspect As calneRel.InputAspectRatioType, ByVal outputAspect As calneRel.InputAspectRatioType) As Single()
        Return m_Levels
    End Function

    ''' <summary>
    ''' Draws the input's picture into the target (cleared to black first) over all of it, and
    ''' gives the viewport drawn in.
    ''' </summary>
    Public Sub DrawInput(ByVal type As calneRel.OutputType, ByVal surface As Surface, ByVal target As calneRelTexture, ByVal input As CallPanelBase, ByVal shader As VideoShader2, ByRef viewport As Viewport)
        viewport = New Viewport(0, 0, target.Width, target.Height)
        Me.OpenTarget(target.PrimarySurface)
        Try
            m_Device.ColorFill(target.PrimarySurface, New SlimDX.Color4(Color.Black))
            Dim saved As Viewport = m_Device.Viewport
            m_Device.Viewport = viewport
            If input.Texture IsNot Nothing Then Me.DrawTexture(input.Texture, m_Levels(255), input.VideoShader, input.PrimaryMatrix, input.IsChromaKeyed)
            m_Device.Viewport = saved
        Finally
            Me.CloseTarget()
        End Try
    End Sub

    ''' <summary>
    ''' The display adapter the device runs on; the memory-buffer device names none.
    ''' </summary>
    Public ReadOnly Property Adapter As DisplayAdapter
        Get
            Return New DisplayAdapter(Nothing)
        End Get
    End Property


End Class

''' <summary>
''' A copy of another input's picture in a render target (Target), drawn from as an input itself.
''' </summary>
Friend Class InputCopy
    Inherits CallPanelBase

    Public ReadOnly Target As calneRelTexture

    Public Sub New(ByVal target As calneRelTexture)
        Me.Target = target
        Me.vTextures(0) = target
    End Sub

    Protected Overrides Sub DisposeEnd()
        Me.Target.Dispose()
        MyBase.DisposeEnd()
    End Sub
End Class

''' <summary>
''' A display adapter by its description.
''' </summary>
Friend Class DisplayAdapter
    Public ReadOnly Description As String

    Public Sub New(ByVal description As String)
        Me.Description = description
    End Sub

    Public Function IsRadeon() As Boolean
        Return Description IsNot Nothing AndAlso Description.IndexOf("Radeon", StringComparison.OrdinalIgnoreCase) >= 0
    End Function
End Class
