Namespace calneRel
Public Class frmPlayListOpen

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' With nothing selected, the dialog just stays open.
        If (lstItems.SelectedItem Is Nothing) Then
            Return
        End If

        Try
            CurrentDoc.LoadPlayList(CStr(lstItems.SelectedItem))
            CurrentDoc.calneRelPropertiesSpecial()
            ' This is reached only if loading succeeded; after an CALNERELException the error is
            ' logged and the form stays open.
            Me.Close()
        Catch ex As CALNERELException
            LogException(ex)
        End Try
    End Sub

    Private Sub frmPlayListOpen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CurrentTheme.ApplyTheme(Me) 'Theme the form

        frmMain.RefreshPlaylistList(lstItems)
    End Sub
End Class
End Namespace
