Namespace calneRel.DesktopCapture.UserInterface
''' <summary>
''' Region picker: a see-through frame over the screen at the dialog's region. Moving or resizing it
''' writes the region back into the dialog's X, Y, W and H boxes.
''' </summary>
Friend Class RectWidth
    Inherits Form

    Private _dialog As frmDesktopCapture

    Public Sub New(ByVal dialog As frmDesktopCapture)
        Dim x, y, w, h As Integer
        Integer.TryParse(dialog.txtX.Text, x)
        Integer.TryParse(dialog.txtY.Text, y)
        Integer.TryParse(dialog.txtW.Text, w)
        Integer.TryParse(dialog.txtH.Text, h)
        FormBorderStyle = FormBorderStyle.SizableToolWindow
        StartPosition = FormStartPosition.Manual
        ShowInTaskbar = False
        TopMost = True
        Opacity = 0.5
        Text = dialog.cmdSelect.Text
        Bounds = New Rectangle(x, y, Math.Max(w, 64), Math.Max(h, 64))
        ' Set last, so placing the frame above does not rewrite the boxes.
        _dialog = dialog
        AddHandler dialog.FormClosed, Sub() Close()
        Show(dialog)
    End Sub

    Protected Overrides Sub OnMove(ByVal e As EventArgs)
        MyBase.OnMove(e)
        UpdateDialog()
    End Sub

    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        MyBase.OnResize(e)
        UpdateDialog()
    End Sub

    Private Sub UpdateDialog()
        If _dialog Is Nothing Then Return
        _dialog.txtX.Text = CStr(Left)
        _dialog.txtY.Text = CStr(Top)
        _dialog.txtW.Text = CStr(Width)
        _dialog.txtH.Text = CStr(Height)
    End Sub

End Class
End Namespace
