' Adds a Color property for TextBlockDesign elements, converting between the WPF solid Fill brush
' and a System.Drawing color.
Option Strict On
Option Explicit On

Imports System.Windows.Media

Class DesignPropertiesWithColor
    Inherits DesignProperties
    Public Sub New(ByVal element As System.Windows.FrameworkElement, ByVal canvas As DesignCanvas)
        MyBase.New(element, canvas)
    End Sub

    Public Property Color() As System.Drawing.Color
        Get
            Dim textBlock As valdaTix.TextBlockDesign = CType(m_Element, valdaTix.TextBlockDesign)
            ' Requires m_Element to be a TextBlockDesign whose Fill is a SolidColorBrush. CType
            ' throws on any other element or brush type.
            Dim brush As SolidColorBrush = CType(textBlock.Fill, SolidColorBrush)
            Dim color_value As System.Windows.Media.Color = brush.Color
            Return System.Drawing.Color.FromArgb(color_value.A, brush.Color.R, brush.Color.G, brush.Color.B)
        End Get
        Set(ByVal value As System.Drawing.Color)
            Dim textBlock As valdaTix.TextBlockDesign = CType(m_Element, valdaTix.TextBlockDesign)
            Dim brush As SolidColorBrush = New SolidColorBrush(System.Windows.Media.Color.FromArgb(value.A, value.R, value.G, value.B))
            ' A new brush replaces the existing Fill, whatever its type.
            textBlock.Fill = brush
        End Set
    End Property
End Class
