Namespace calneRel
''' <summary>
''' Horizontal bar (Hue, Sat) showing Value out of Maximum next to its name.
''' </summary>
Public Class UIColorBar
    Inherits UIColorBase

    ''' <summary>
    ''' Starts at 1, so until Maximum is changed Value is read as a fraction of one.
    ''' </summary>
    Private _maximum As Single = 1.0!
    Private _value As Single

    Public Property Maximum As Single
        Get
            Return _maximum
        End Get
        Set(value As Single)
            _maximum = value
            Invalidate()
        End Set
    End Property

    Public Property Value As Single
        Get
            Return _value
        End Get
        Set(value As Single)
            ' No range check here; OnPaint clamps the fill, so out-of-range values are kept but
            ' drawn as empty or full.
            _value = value
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim labelWidth As Integer = 40
        TextRenderer.DrawText(e.Graphics, Text, Font, New Rectangle(0, 0, labelWidth, Height), ForeColor, TextFormatFlags.VerticalCenter)
        ' The bar starts right of the 40 px label, 2 px down. DrawRectangle draws one pixel past
        ' Width, so the -1 keeps the right edge of the outline inside the control.
        Dim bar As New Rectangle(labelWidth, 2, Width - labelWidth - 1, Height - 5)
        e.Graphics.DrawRectangle(Pens.Gray, bar)
        ' A zero or negative Maximum skips the fill, which avoids dividing by it, so only the
        ' outline shows.
        If _maximum > 0 Then
            ' The fraction is clamped to 0..1 before scaling. For example, a width of 241 gives a
            ' bar width of 200, and Value 0.25 gives w = 50.
            Dim w As Integer = CInt(bar.Width * Math.Max(0, Math.Min(1, _value / _maximum)))
            e.Graphics.FillRectangle(Brushes.SteelBlue, bar.X, bar.Y, w, bar.Height)
        End If
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        SetUndoToolTip()
    End Sub

End Class
End Namespace
