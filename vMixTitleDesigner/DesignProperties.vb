' Wraps one WPF element placed on a DesignCanvas and exposes its name, opacity, position, size and
' stacking order as plain properties, with the layout ones grouped under a Position category. X
' and Y are read and written through the canvas rather than the element, while Width and Height go
' straight to the element. ZIndex updates both. Protected helpers convert between WPF brushes or
' colors and System.Drawing colors, so subclasses can show colors in one form.
Option Strict On
Option Explicit On

Imports System.Windows
Class DesignProperties
    ''' <summary>
    ''' The element being edited. Subclasses cast it to their own concrete type.
    ''' </summary>
    Protected m_Element As FrameworkElement
    ''' <summary>
    ''' The canvas that holds position and z-order for the element and is asked to refresh after
    ''' some changes.
    ''' </summary>
    Protected m_Canvas As DesignCanvas
    Public Sub New(ByVal element As FrameworkElement, ByVal canvas As DesignCanvas)
        Me.m_Element = element
        Me.m_Canvas = canvas
    End Sub

    ''' <summary>
    ''' Returns Transparent when the property is unset or holds a brush other than a solid color,
    ''' such as a gradient, so the caller still gets a color.
    ''' </summary>
    Protected Function _GetColorBrush(ByVal element As DependencyObject, ByVal d As DependencyProperty) As System.Drawing.Color
        Dim o As Object = element.GetValue(d)
        If o Is Nothing OrElse Not (TypeOf o Is Windows.Media.SolidColorBrush) Then
            Return System.Drawing.Color.Transparent
        Else
            Dim brush As Windows.Media.SolidColorBrush = CType(o, Windows.Media.SolidColorBrush)
            Dim color As Windows.Media.Color = brush.Color
            Return System.Drawing.Color.FromArgb(color.A, brush.Color.R, brush.Color.G, brush.Color.B)
        End If
    End Function

    ''' <summary>
    ''' Only an unset value or a solid brush is replaced. With any other brush type the call changes
    ''' nothing. A new brush is assigned each time.
    ''' </summary>
    Protected Sub _SetColorBrush(ByVal element As DependencyObject, ByVal d As DependencyProperty, ByVal value As System.Drawing.Color)
        Dim o As Object = element.GetValue(d)
        If o Is Nothing OrElse (TypeOf o Is Windows.Media.SolidColorBrush) Then
            element.SetValue(d, New Windows.Media.SolidColorBrush(Windows.Media.Color.FromArgb(value.A, value.R, value.G, value.B)))
        End If
    End Sub

    ''' <summary>
    ''' For properties whose value is a Color struct rather than a brush, such as a drop shadow's
    ''' color.
    ''' </summary>
    Protected Function _GetColor(ByVal element As DependencyObject, ByVal d As DependencyProperty) As System.Drawing.Color
        Dim color As System.Windows.Media.Color = CType(element.GetValue(d), System.Windows.Media.Color)
        Return System.Drawing.Color.FromArgb(color.A, color.R, color.G, color.B)
    End Function

    Protected Sub _SetColor(ByVal element As DependencyObject, ByVal d As DependencyProperty, ByVal value As System.Drawing.Color)
        element.SetValue(d, System.Windows.Media.Color.FromArgb(value.A, value.R, value.G, value.B))
    End Sub


    Public Property Name() As String
        Get
            Return Me.m_Element.Name
        End Get
        Set(ByVal value As String)
            If String.IsNullOrEmpty(value) Then Throw New DesignException("Name cannot be empty")
            ' Uniqueness is checked only among siblings in a Grid parent, so under any other
            ' parent, or none, any non-empty name is accepted. The element itself is skipped,
            ' which lets it keep its current name.
            If (Me.m_Element.Parent IsNot Nothing) AndAlso (TypeOf m_Element.Parent Is Controls.Grid) Then
                Dim grid As Controls.Grid = CType(Me.m_Element.Parent, Controls.Grid)
                Dim child As FrameworkElement
                For Each child In grid.Children
                    If Not Object.ReferenceEquals(child, m_Element) AndAlso child.Name = value Then
                        Throw New DesignException("Name already exists")
                    End If
                Next
            End If
            Me.m_Element.Name = value
        End Set
    End Property

    ''' <summary>
    ''' Maps NaN and infinities to 0, so an element whose Width was never set (NaN) reports 0.
    ''' Otherwise CInt rounds to the nearest integer, halves to even, so 2.5 gives 2.
    ''' </summary>
    Private Function _DoubleAbs(ByVal inp As Double) As Integer
        If Double.IsNaN(inp) Or Double.IsInfinity(inp) Then Return 0
        Return CInt(inp)
    End Function

    Public Property Opacity() As Double
        Get
            Return m_Element.Opacity
        End Get
        Set(ByVal value As Double)
            Me.m_Element.Opacity = value
        End Set
    End Property

    <System.ComponentModel.Category("Position")> _
    Public Property X() As Integer
        Get
            Return _DoubleAbs(Me.m_Canvas.GetObjectPosition(m_Element).X)
        End Get
        Set(ByVal value As Integer)
            ' Reads the current point first so that only X changes and Y is kept.
            Dim p As System.Drawing.PointF = m_Canvas.GetObjectPosition(m_Element)
            p.X = CSng(value)
            Me.m_Canvas.SetObjectPosition(m_Element, p)
        End Set
    End Property

    <System.ComponentModel.Category("Position")> _
    Public Property Y() As Integer
        Get
            Return _DoubleAbs(Me.m_Canvas.GetObjectPosition(m_Element).Y)
        End Get
        Set(ByVal value As Integer)
            ' Reads the current point first so that only Y changes and X is kept.
            Dim p As System.Drawing.PointF = m_Canvas.GetObjectPosition(m_Element)
            p.Y = CSng(value)
            Me.m_Canvas.SetObjectPosition(m_Element, p)
        End Set
    End Property

    <System.ComponentModel.Category("Position")> _
    Public Property Width() As Integer
        Get
            Return _DoubleAbs(m_Element.Width)
        End Get
        Set(ByVal value As Integer)
            Me.m_Element.Width = CDbl(value)
        End Set
    End Property

    <System.ComponentModel.Category("Position")> _
    Public Property Height() As Integer
        Get
            Return _DoubleAbs(m_Element.Height)
        End Get
        Set(ByVal value As Integer)
            Me.m_Element.Height = CDbl(value)
        End Set
    End Property

    <System.ComponentModel.Category("Position")> _
    Public Property ZIndex() As Integer
        Get
            Return System.Windows.Controls.Panel.GetZIndex(Me.m_Element)
        End Get
        Set(ByVal value As Integer)
            ' Sets the Panel attached property, which the getter reads back, and then gives the
            ' same value to the canvas.
            System.Windows.Controls.Panel.SetZIndex(Me.m_Element, value)
            Me.m_Canvas.SetObjectZIndex(m_Element, value)
        End Set
    End Property


End Class
