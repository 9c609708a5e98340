' Collects a name in a dialog: OK closes with an OK result only when the text box is non-empty,
' otherwise it reports an error and stays open; Cancel closes with a Cancel result.
Imports System.Windows.Forms

Namespace calneRel
Public Class frmProfileName


    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If String.IsNullOrEmpty(Me._txtName.Text) Then
            Logger.Show(New CALNERELException(CALNERELError.NAME_CANNOT_BE_EMPTY, "ProfileName", Nothing))
            ' Returning here leaves the dialog open so the user can enter a name and try again.
            Return
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
End Namespace
