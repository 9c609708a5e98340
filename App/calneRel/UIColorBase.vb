' Double-buffered base control that gives subclasses helpers to set a tooltip and the cursor only
' when the value actually changes. The tooltip comes from MessageDialogs.GetToolTip and is
' disposed with this control.
Namespace calneRel
Public Class UIColorBase
    Inherits Control

    Private tt As ToolTip
    Private ttText As String = ""

    Public Sub New()
        DoubleBuffered = True
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        tt = MessageDialogs.GetToolTip()
    End Sub

    Protected Sub SetToolTip(ByVal tip As String)
        ' Caching the last text makes repeated calls with the same tip do nothing.
        If ttText = tip Then Return
        tt.SetToolTip(Me, tip)
        ttText = tip
    End Sub
    Protected Sub SetUndoToolTip()
        SetToolTip("Reset " & Text & " to default")
    End Sub
    Protected Sub SetLuminanceToolTip()
        SetToolTip("Adjust Luminance/Brightness")
    End Sub
    Protected Sub SetNoToolTip()
        ' An empty string clears the tooltip.
        SetToolTip("")
    End Sub
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
        ' Setting tt to Nothing makes a second dispose skip the tooltip.
        If disposing Then
            If tt IsNot Nothing Then
                tt.Dispose()
                tt = Nothing
            End If
        End If
    End Sub

    Protected Sub ChangeCursor(ByVal c As Cursor)
        ' Assigning Cursor only when it differs avoids redundant updates.
        If Not Cursor.Equals(c) Then
            Cursor = c
        End If
    End Sub

End Class
End Namespace
