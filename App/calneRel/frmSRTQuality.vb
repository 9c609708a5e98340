Namespace calneRel
Public Class frmSRTQuality

    ''' <summary>
    ''' Runs on form load through the Handles clause, so the themed look is applied before the user
    ''' sees the dialog.
    ''' </summary>
    Private Sub frmProxyInputFormat_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ButtonTheme.ApplyTheme(Me)
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles SaveButton.Click
        ' Set before Close so a caller using ShowDialog reads OK as its result.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles CancelButton.Click
        ' Cancel tells the caller to discard the choices made on this form.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
End Namespace
