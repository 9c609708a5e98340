Namespace calneRel
''' <summary>
''' Colour correction wheel (Lift, Gamma, Gain): a hue circle with its name and luminance offset.
''' </summary>
Public Class UIColorWheel
    Inherits UIColorBase

    ''' <summary>
    ''' Wheel is the only member and the default. OnPaint never reads DisplayType, so setting it
    ''' only causes a repaint.
    ''' </summary>
    Public Enum ColorWheelDisplayType
        Wheel
    End Enum

    Private _displayType As ColorWheelDisplayType = ColorWheelDisplayType.Wheel
    ''' <summary>
    ''' Starts at 1, drawn as "1.00" after the name.
    ''' </summary>
    Private _yOffset As Single = 1.0!

    Public Property DisplayType As ColorWheelDisplayType
        Get
            Return _displayType
        End Get
        Set(value As ColorWheelDisplayType)
            _displayType = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Luminance of the wheel, shown under its name.
    ''' </summary>
    Public Property YOffset As Single
        Get
            Return _yOffset
        End Get
        Set(value As Single)
            _yOffset = value
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        ' The wheel is a square that fits the width and the height less 30 px for the label, minus
        ' 2. For example, 150×200 gives Min(150, 170) - 2 = 148.
        Dim size As Integer = Math.Min(Width, Height - 30) - 2
        ' A control too small for any wheel paints nothing, not even the label. This also avoids
        ' building a gradient brush on an empty ellipse.
        If size <= 0 Then Return
        ' Centres the wheel horizontally: (150 - 148) \ 2 = 1.
        Dim wheel As New Rectangle((Width - size) \ 2, 0, size, size)
        Using path As New Drawing2D.GraphicsPath()
            path.AddEllipse(wheel)
            Using b As New Drawing2D.PathGradientBrush(path)
                b.CenterColor = Color.White
                ' The brush blends from white at the centre to these six hues spaced around the
                ' edge.
                b.SurroundColors = New Color() {Color.Red, Color.Yellow, Color.Lime, Color.Cyan, Color.Blue, Color.Magenta}
                e.Graphics.FillEllipse(b, wheel)
            End Using
        End Using
        ' The label sits 4 px under the wheel in a 24 px band. The luminance is formatted with two
        ' decimals in the current culture.
        TextRenderer.DrawText(e.Graphics, Text & " " & _yOffset.ToString("0.00"), Font, New Rectangle(0, size + 4, Width, 24), ForeColor, TextFormatFlags.HorizontalCenter)
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        SetUndoToolTip()
    End Sub

End Class
End Namespace
