' Property set for a TextBlockDesign element that adds outline stroke and drop shadow settings to
' the inherited font, color and position properties. Stroke color goes through the base brush
' helpers. The shadow properties share one DropShadowEffect held in the element's Effect.
' _GetDropShadow creates it on demand, and it is removed when blur or direction is set to 0. Blur
' and direction changes ask the canvas to refresh its grid.
Option Strict On
Option Explicit On

Imports valdaTix.TextBlockDesign

Class DesignPropertiesForTextBlockDesign
    Inherits DesignPropertiesWithFont

    ''' <summary>
    ''' The same element as m_Element, kept already cast. The constructor's CType throws if the
    ''' element is of another type.
    ''' </summary>
    Private m_TextBlock As valdaTix.TextBlockDesign
    Public Sub New(ByVal element As System.Windows.FrameworkElement, ByVal canvas As DesignCanvas)
        MyBase.New(element, canvas)
        m_TextBlock = CType(element, valdaTix.TextBlockDesign)
    End Sub

    Public Property StrokeThickness() As UShort
        Get
            Return Me.m_TextBlock.StrokeThickness
        End Get
        Set(ByVal value As UShort)
            Me.m_TextBlock.StrokeThickness = value
        End Set
    End Property

    Public Property StrokeColor() As System.Drawing.Color
        Get
            Return _GetColorBrush(m_TextBlock, StrokeProperty)
        End Get
        Set(ByVal value As System.Drawing.Color)
            _SetColorBrush(m_TextBlock, StrokeProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Returns the existing drop shadow. When create is True and there is none, any other effect is
    ''' replaced by a new drop shadow; otherwise Nothing is returned. Getters pass False, so reading
    ''' never adds an effect.
    ''' </summary>
    Private Function _GetDropShadow(ByVal create As Boolean) As System.Windows.Media.Effects.DropShadowEffect
        If (m_TextBlock.Effect IsNot Nothing) AndAlso (TypeOf m_TextBlock.Effect Is System.Windows.Media.Effects.DropShadowEffect) Then
            Return CType(Me.m_TextBlock.Effect, System.Windows.Media.Effects.DropShadowEffect)
        ElseIf create Then
            Me.m_TextBlock.Effect = New System.Windows.Media.Effects.DropShadowEffect()
            Return CType(Me.m_TextBlock.Effect, System.Windows.Media.Effects.DropShadowEffect)
        End If
        Return Nothing
    End Function

    <System.ComponentModel.Category("DropShadow")> _
    Public Property ShadowBlurRadius() As Double
        Get
            Dim dropShadow As System.Windows.Media.Effects.DropShadowEffect = _GetDropShadow(False)
            If dropShadow IsNot Nothing Then Return dropShadow.BlurRadius
            Return 0.0
        End Get
        Set(ByVal value As Double)
            ' A blur of 0 removes the whole effect, which also discards the shadow color and
            ' direction set so far.
            If value = 0.0 Then
                Me.m_TextBlock.Effect = Nothing
                m_Canvas.RefreshGrid()
            Else
                Dim dropShadow As System.Windows.Media.Effects.DropShadowEffect = _GetDropShadow(True)
                dropShadow.BlurRadius = value
                m_Canvas.RefreshGrid()
            End If
        End Set
    End Property

    <System.ComponentModel.Category("DropShadow")> _
    Public Property ShadowColor() As System.Drawing.Color
        Get
            Dim dropShadow As System.Windows.Media.Effects.DropShadowEffect = _GetDropShadow(False)
            If dropShadow IsNot Nothing Then Return _GetColor(dropShadow, System.Windows.Media.Effects.DropShadowEffect.ColorProperty)
            ' Values reported when no shadow exists: black here, 0 for blur and 315 for direction.
            Return System.Drawing.Color.Black
        End Get
        Set(ByVal value As System.Drawing.Color)
            ' Color only applies to an existing shadow. With no shadow the value is dropped, so
            ' blur or direction has to be set first.
            Dim dropShadow As System.Windows.Media.Effects.DropShadowEffect = _GetDropShadow(False)
            If dropShadow IsNot Nothing Then _SetColor(dropShadow, System.Windows.Media.Effects.DropShadowEffect.ColorProperty, value)
        End Set
    End Property

    <System.ComponentModel.Category("DropShadow")> _
    Public Property ShadowDirection() As Double
        Get
            Dim dropShadow As System.Windows.Media.Effects.DropShadowEffect = _GetDropShadow(False)
            If dropShadow IsNot Nothing Then Return dropShadow.Direction
            Return 315.0
        End Get
        Set(ByVal value As Double)
            ' As with blur, a direction of 0 removes the whole effect instead of pointing the
            ' shadow at 0 degrees.
            If value = 0.0 Then
                Me.m_TextBlock.Effect = Nothing
            Else
                Dim dropShadow As System.Windows.Media.Effects.DropShadowEffect = _GetDropShadow(True)
                dropShadow.Direction = value
            End If
            m_Canvas.RefreshGrid()
        End Set
    End Property



End Class
