' Closes the dialog from either button, setting DialogResult first so a ShowDialog caller learns
' whether OK or Cancel was chosen.
Namespace calneRel
Public Class frmTicker

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButtonControl.Click
        ' Assigned before Close so the result is already set when the form shuts.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButtonControl.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
End Namespace
