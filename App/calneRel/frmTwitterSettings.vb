' Dialog that signs the user in to a streaming session, shows the signed-in account, and locks the
' stream settings while a broadcast is running. Login and end-stream clicks act on the shared
' Session, then refresh the display. OK closes only when a title is entered.
Imports calneRel.Twitter

Namespace calneRel
Public Class frmTwitterSettings
    Inherits Form

    ''' <summary>
    ''' Must be assigned before any click or RefreshSettings call, since each of them dereferences
    ''' it.
    ''' </summary>
    Friend Session As StreamSession

    ''' <summary>
    ''' Despite its name, this handles LoginButton and signs in, then reloads the account shown.
    ''' </summary>
    Private Sub cmdLogout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoginButton.Click
        Try
            Session.SignIn()
            RefreshSettings()
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub

    Sub RefreshSettings()
        Session.RefreshAccount()
        Dim au As TwitterUser = Session.Account
        ' With no account, the existing-stream panel is left as it was.
        If au IsNot Nothing Then
            Me.AccountTextBox.Text = au.Name
            Me.LoginButton.Text = "Change"
            UpdateExistingStream()
        Else
            Me.AccountTextBox.Text = "Not logged in"
            Me.LoginButton.Text = "Login"
        End If
    End Sub
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        ' A title of only spaces passes this check.
        If String.IsNullOrEmpty(Me.TitleTextBox.Text) Then
            ShowError(New Periscope.PeriscopeException("Please enter in a Title for your stream."))
            Exit Sub
        End If
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub
    Sub ShowError(ByVal ex As Exception)
        Logger.Show(ex, "PeriscopeAPI")
    End Sub

    Private Sub fSetup(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ButtonTheme.ApplyTheme(Me)
    End Sub

    Private Sub UpdateExistingStream()
        ' While a broadcast is reported, the settings container is disabled so it can't be edited.
        If Session.IsBroadcasting() Then
            Me.ExistingPanel.Visible = True
            Me.ContainerPanel.Enabled = False
        Else
            Me.ExistingPanel.Visible = False
            Me.ContainerPanel.Enabled = True
        End If
    End Sub

    Private Sub cmdEndStream_Click(sender As System.Object, e As System.EventArgs) Handles EndStreamButton.Click

        Try
            Session.EndBroadcast()
            ' Re-enables the settings once the session no longer reports a broadcast.
            UpdateExistingStream()
        Catch ex As Exception
            ShowError(ex)
        End Try


    End Sub

End Class
End Namespace
