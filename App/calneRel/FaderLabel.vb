Namespace calneRel
''' <summary>
''' Shows the transition position (0-255) as a bar in ForeColor.
''' </summary>
Public Class FaderLabel
    Inherits Control

    ''' <summary>
    ''' The position runs from 0 to 255; it is stored as given.
    ''' </summary>
    Private _value As Integer

    Public Sub New()
        ' User painting with double buffering avoids flicker, and ResizeRedraw repaints on resize
        ' so the bar keeps its share of the width.
        SetStyle(ControlStyles.DoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
    End Sub

    Public Property Value As Integer
        Get
            Return _value
        End Get
        Set(value As Integer)
            _value = value
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Using b As New SolidBrush(ForeColor)
            ' The bar's width is the position's share of 255: a value of 128 on a 200-pixel
            ' control gives CInt(100.39), so 100 pixels.
            e.Graphics.FillRectangle(b, 0, 0, CInt(Width * _value / 255), Height)
        End Using
    End Sub

End Class
End Namespace
