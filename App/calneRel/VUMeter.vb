Namespace calneRel
''' <summary>
''' Audio level bar; Level runs from 0 to 1, drawn upwards when Vertical.
''' </summary>
Public Class VUMeter
    Inherits Control

    Private _level As Single

    Public Sub New()
        ' Double buffering with all painting in WM_PAINT avoids flicker on frequent Level updates.
        ' ResizeRedraw repaints the whole bar when the size changes.
        SetStyle(ControlStyles.DoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
    End Sub

    ''' <summary>
    ''' This is an auto-property with no Invalidate, so a change shows only at the next repaint.
    ''' </summary>
    Public Property Vertical As Boolean
    Public Property ShowPeak As Boolean

    Public Property Level As Single
        Get
            Return _level
        End Get
        Set(value As Single)
            _level = value
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        ' Clamps the level to 0..1, so 1.3 draws full and -0.2 draws nothing.
        Dim l As Single = Math.Max(0, Math.Min(1, _level))
        If Vertical Then
            ' Fills from the bottom up. With Height 100 and l 0.25, the fill starts at y 75 and is
            ' 25 high.
            e.Graphics.FillRectangle(Brushes.LimeGreen, 0, Height - Height * l, Width, Height * l)
        Else
            e.Graphics.FillRectangle(Brushes.LimeGreen, 0, 0, Width * l, Height)
        End If
    End Sub

End Class
End Namespace
