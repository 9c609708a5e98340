' A dialog for a new title. OK and Cancel set the matching DialogResult and close the form, so the
' caller reads the outcome from ShowDialog. Loading the form preselects 1920x1080 in the size
' list.
Imports valdaTix

Public Class frmNew

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmNew_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cboSize.SelectedItem = "1920x1080"
    End Sub
End Class
