Namespace calneRel
''' <summary>
''' Preview and output surface: shows the last frame handed to it, scaled to fit.
''' </summary>
Public Class InteractiveCanvas
    Inherits Control

    ''' <summary>
    ''' The bitmap is only referenced here; this control never disposes it.
    ''' </summary>
    Private _frame As Bitmap

    Public Sub New()
        SetStyle(ControlStyles.DoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
    End Sub

    Public Property Frame As Bitmap
        Get
            Return _frame
        End Get
        Set(value As Bitmap)
            _frame = value
            ' Invalidate queues a repaint, so the new frame shows on the next paint.
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        If _frame IsNot Nothing Then
            ' The lock on the bitmap makes drawing wait for any other code holding the same lock
            ' on it.
            SyncLock _frame
                ' The frame is stretched over the whole client area, so its aspect ratio is not
                ' kept.
                e.Graphics.DrawImage(_frame, ClientRectangle)
            End SyncLock
        End If
    End Sub

End Class
End Namespace
