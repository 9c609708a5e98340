' Dialog that collects a capture rectangle, frame rate, window choice and key colour for desktop
' capture. The caller sets SelectedRect, SelectableScreens and Parameters before showing it. On
' load the text boxes show SelectedRect, and picking a display replaces it with that screen's
' bounds. OK parses the boxes back into SelectedRect and closes only when every value is numeric
' and the frame rate is positive. The window choice sets whether the display panel and the
' hidden-window box are visible, and those in turn decide whether the cursor option is shown.
Imports calneRel.DesktopCapture
Imports System.Runtime.InteropServices

Namespace calneRel
Public Class frmDesktopCapture
    Friend SelectedRect As Rectangle
    Friend SelectableScreens() As Rectangle
    Friend Parameters As cIPCInputDesktopCapture

    ''' <summary>
    ''' Validates the entered values and closes the dialog
    ''' </summary>
    Private Sub DesktopCapture_OK(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        ' Each parse writes straight into SelectedRect, so fields parsed before a failing box stay
        ' changed even though the dialog remains open.
        If Int32.TryParse(txtX.Text, SelectedRect.X) Then
            If Int32.TryParse(txtY.Text, SelectedRect.Y) Then
                If Int32.TryParse(txtW.Text, SelectedRect.Width) Then
                    If Int32.TryParse(txtH.Text, SelectedRect.Height) Then
                        Dim intFPS As Integer = 0
                        ' The frame rate is only checked here, so zero or a negative value is
                        ' rejected like text.
                        If Int32.TryParse(txtFPS.Text, intFPS) AndAlso intFPS > 0 Then
                            DialogResult = DialogResult.OK
                        Else
                            ErrorDisplay.Show(New VMIXException(VMIXError.FPS_NOT_NUMBER, "DesktopCapture_OK", Nothing))
                        End If
                    Else
                        ErrorDisplay.Show(New VMIXException(VMIXError.HEIGHT_NOT_NUMBER, "DesktopCapture_OK", Nothing))
                    End If
                Else
                    ErrorDisplay.Show(New VMIXException(VMIXError.WIDTH_NOT_NUMBER, "DesktopCapture_OK", Nothing))
                End If
            Else
                ErrorDisplay.Show(New VMIXException(VMIXError.WIDTH_NOT_NUMBER, "DesktopCapture_OK", Nothing))
            End If
        Else
            ErrorDisplay.Show(New VMIXException(VMIXError.WIDTH_NOT_NUMBER, "DesktopCapture_OK", Nothing))
        End If

    End Sub

    Private Sub DesktopCapture_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Formatting is applied before the boxes are filled from SelectedRect.
        ApplyDefaultFormatting(Me)
        DisplayCaptureRect()
    End Sub

    ''' <summary>
    ''' Sets the default display rectangle
    ''' </summary>
    Private Sub DisplayCaptureRect()
        txtX.Text = CStr(SelectedRect.X)
        txtY.Text = CStr(SelectedRect.Y)
        txtW.Text = CStr(SelectedRect.Width)
        txtH.Text = CStr(SelectedRect.Height)

    End Sub

    ''' <summary>
    ''' Requests a colour
    ''' </summary>
    Private Sub cmdColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdColor.Click
        If dlgColor.ShowDialog() = Windows.Forms.DialogResult.OK Then
            pctKey.BackColor = dlgColor.Color
        End If
    End Sub

    ''' <summary>
    ''' Cancels the dialog
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

    Private Sub cboWindow_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboWindow.SelectedIndexChanged
        If Not cboWindow.SelectedItem Is Nothing Then
            Dim window As calneRel.DesktopCapture.Window = CType(cboWindow.SelectedItem, calneRel.DesktopCapture.Window)
            If (window.Title = "Desktop") Then
                pDisplay.Visible = True
                chkHiddenWindow.Visible = False
            Else
                pDisplay.Visible = False
                ' For a window other than "Desktop", the hidden-window option is offered only when
                ' Parameters reports that DWM is not active.
                chkHiddenWindow.Visible = Not Parameters.Windows7DWMActive()
            End If
            EnableCursor()
        End If

    End Sub

    Private Sub cboDisplay_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDisplay.SelectedIndexChanged
        'When a display is selected, use this as the default rectangle.
        If cboDisplay.SelectedIndex > 0 Then
            Dim rect As Rectangle = GetRect()
            If rect <> Rectangle.Empty Then
                SelectedRect = rect
                DisplayCaptureRect()
            End If
        End If
    End Sub

    Private Function GetRect() As Rectangle
        If (Not cboDisplay.SelectedItem Is Nothing) Then
            Dim id As Integer = 0
            ' The item text is read as a 1-based screen number, so "2" returns
            ' SelectableScreens(1). Non-numeric text or no selection returns Rectangle.Empty.
            If Int32.TryParse(CStr(cboDisplay.SelectedItem), id) Then
                Return SelectableScreens(id - 1)
            End If
        End If
        Return Nothing
    End Function

    Private Function GetCurrentRect() As Rectangle
        Dim Current = GetRect()
        ' If no display is selected, the typed X and Y choose the screen instead.
        If Current <> Rectangle.Empty Then Return Current

        If Int32.TryParse(txtX.Text, Current.X) Then
            If Int32.TryParse(txtY.Text, Current.Y) Then
                For Each scr As Rectangle In SelectableScreens
                    ' Right and Bottom are included in the test, so a shared edge goes to the
                    ' earlier screen. With screens at X 0–1920 and 1920–3840, X=1920 returns the
                    ' first one.
                    If Current.X >= scr.Left AndAlso Current.X <= scr.Right AndAlso Current.Y >= scr.Top AndAlso Current.Y <= scr.Bottom Then
                        Return scr
                    End If
                Next
            End If
        End If
        ' Unparsable coordinates or a point outside every screen give Rectangle.Empty.
        Return Nothing
    End Function

    Private Sub chkHiddenWindow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHiddenWindow.CheckedChanged
        EnableCursor()
    End Sub

    Private Sub EnableCursor()
        ' The cursor option is hidden only while the hidden-window box is both shown and ticked.
        If chkHiddenWindow.Visible AndAlso chkHiddenWindow.Checked Then
            chkCursor.Visible = False
        Else
            chkCursor.Visible = True
        End If
    End Sub

    Friend RectChanger As calneRel.DesktopCapture.UserInterface.RectWidth

    Private Sub cmdSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelect.Click

        ' The form passes itself to RectWidth, and the instance is kept in RectChanger.
        RectChanger = New DesktopCapture.UserInterface.RectWidth(Me)

    End Sub

End Class
End Namespace
