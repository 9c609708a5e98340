''' <summary>
''' The transition effects (IDrawable) that AppState.Transitions.CreateEffect makes for a TransitionEffect. Draw
''' takes the progress and works out how the outgoing picture (index, transform) and the incoming
''' one (total, projection) are drawn at that point. The mix passes the progress as 0 to 255 (its
''' values are 0 or above 1), the replay channels as 0 to 1.
''' </summary>
Friend Class TransitionDrawable
    Implements IDrawable

    Private ReadOnly m_Effect As calneRel.TransitionEffect
    Private m_Index As Integer
    Private m_Total As Integer
    Private m_Transform As SlimDX.Matrix
    Private m_Projection As SlimDX.Matrix

    Public Sub New(ByVal effect As calneRel.TransitionEffect)
        m_Effect = effect
    End Sub

    Public ReadOnly Property Effect As calneRel.TransitionEffect
        Get
            Return m_Effect
        End Get
    End Property

    Private Shared Function Place(ByVal scale As Single, ByVal x As Single, ByVal y As Single) As SlimDX.Matrix
        Return New SlimDX.Matrix With {.M11 = scale, .M22 = scale, .M33 = 1, .M44 = 1, .M41 = x, .M42 = y}
    End Function

    ''' <summary>
    ''' Fade and cut blend the incoming picture over the outgoing one; zoom grows it from the
    ''' centre; slide, fly and the cubes push it in from the right (vertical slide from below)
    ''' while the outgoing one leaves; wipe reveals it from the right edge (vertical wipe from
    ''' below) over the outgoing one left in place. The reverse kinds come from the other side.
    ''' </summary>
    Public Overridable Sub Draw(ByVal opacity As Single, ByVal source As CallPanelBase, ByVal sourceTransform As SlimDX.Matrix, ByVal target As CallPanelBase, ByVal targetTransform As SlimDX.Matrix) Implements IDrawable.Draw
        Dim t As Single = If(opacity > 1, Math.Min(255, opacity) / 255.0F, Math.Max(0, opacity))
        m_Index = 255
        m_Total = 255
        m_Transform = sourceTransform
        m_Projection = targetTransform
        Select Case m_Effect
            Case calneRel.TransitionEffect.Zoom, calneRel.TransitionEffect.CrossZoom
                m_Projection = Place(Math.Max(t, 0.001F), 0, 0)
            Case calneRel.TransitionEffect.Slide, calneRel.TransitionEffect.Fly, calneRel.TransitionEffect.FlyRotate, calneRel.TransitionEffect.Cube, calneRel.TransitionEffect.CubeZoom
                m_Transform = Place(1, -2 * t, 0)
                m_Projection = Place(1, 2 * (1 - t), 0)
            Case calneRel.TransitionEffect.SlideReverse
                m_Transform = Place(1, 2 * t, 0)
                m_Projection = Place(1, -2 * (1 - t), 0)
            Case calneRel.TransitionEffect.VerticalSlide
                m_Transform = Place(1, 0, 2 * t)
                m_Projection = Place(1, 0, -2 * (1 - t))
            Case calneRel.TransitionEffect.VerticalSlideReverse
                m_Transform = Place(1, 0, -2 * t)
                m_Projection = Place(1, 0, 2 * (1 - t))
            Case calneRel.TransitionEffect.Wipe
                m_Projection = Place(1, 2 * (1 - t), 0)
            Case calneRel.TransitionEffect.WipeReverse
                m_Projection = Place(1, -2 * (1 - t), 0)
            Case calneRel.TransitionEffect.VerticalWipe
                m_Projection = Place(1, 0, -2 * (1 - t))
            Case calneRel.TransitionEffect.VerticalWipeReverse
                m_Projection = Place(1, 0, 2 * (1 - t))
            Case Else
                m_Total = CInt(t * 255)
        End Select
    End Sub

    Public Function GetIndex() As Integer Implements IDrawable.GetIndex
        Return m_Index
    End Function

    Public Function GetTotal() As Integer Implements IDrawable.GetTotal
        Return m_Total
    End Function

    Public Function GetTransform() As SlimDX.Matrix Implements IDrawable.GetTransform
        Return m_Transform
    End Function

    Public Function GetProjection() As SlimDX.Matrix Implements IDrawable.GetProjection
        Return m_Projection
    End Function

    Public Function IsVisible() As Boolean Implements IDrawable.IsVisible
        Return m_Total > 0
    End Function

    Public Function IsEnabled() As Boolean Implements IDrawable.IsEnabled
        Return m_Index > 0
    End Function

    ' The shader takes no part over memory buffers, so there is nothing to set or restore.
    Public Sub Attach(ByVal shader As VideoShader2) Implements IDrawable.Attach
    End Sub

    Public Sub Detach(ByVal shader As VideoShader2) Implements IDrawable.Detach
    End Sub

    Public Sub Bind(ByVal shader As VideoShader2) Implements IDrawable.Bind
    End Sub

    Public Sub Unbind(ByVal shader As VideoShader2) Implements IDrawable.Unbind
    End Sub

End Class

''' <summary>
''' The merge transition: it draws the two pictures itself (DrawMerge), the outgoing one fading out as
''' the incoming one fades in, each placed by its own matrix.
''' </summary>
Friend Class MergeTransition
    Inherits TransitionDrawable

    Private m_Source As CallPanelBase
    Private m_Target As CallPanelBase
    Private m_SourceTransform As SlimDX.Matrix
    Private m_TargetTransform As SlimDX.Matrix
    Private m_Opacity As Single

    Public Sub New()
        MyBase.New(calneRel.TransitionEffect.Merge)
    End Sub

    Public Overrides Sub Draw(ByVal opacity As Single, ByVal source As CallPanelBase, ByVal sourceTransform As SlimDX.Matrix, ByVal target As CallPanelBase, ByVal targetTransform As SlimDX.Matrix)
        MyBase.Draw(opacity, source, sourceTransform, target, targetTransform)
        m_Opacity = If(opacity > 1, Math.Min(255, opacity), Math.Max(0, opacity) * 255)
        m_Source = source
        m_Target = target
        m_SourceTransform = sourceTransform
        m_TargetTransform = targetTransform
    End Sub

    ''' <summary>
    ''' Draws the merge into the open target for an output of the given aspect ratio.
    ''' </summary>
    Public Sub DrawMerge(ByVal aspect As calneRel.InputAspectRatioType)
        If m_Source Is Nothing OrElse m_Target Is Nothing Then Return
        Dim levels As Single() = AppState.Host.DrawLevelsFor(m_Source.PictureAspectRatio, aspect)
        AppState.Host.DrawTexture(m_Source.Texture, levels(255 - CInt(m_Opacity)), m_Source.VideoShader, m_SourceTransform, m_Source.IsChromaKeyed)
        AppState.Host.DrawTexture(m_Target.Texture, levels(CInt(m_Opacity)), m_Target.VideoShader, m_TargetTransform, m_Target.IsChromaKeyed)
    End Sub
End Class
