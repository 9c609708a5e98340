' Settings dialog for streaming to YouTube: it reflects the client's sign-in state and lets the
' user choose an automatic stream with a title or an existing event. On load and after each login
' or logout, UpdateLogin re-reads the account from the shared client and enables the settings only
' when a name comes back. Event mode loads broadcasts into the combo box through the same client.
Namespace calneRel
Public Class frmYouTubeSettings

    ''' <summary>
    ''' Not assigned in this form, yet every login and event call uses it, so it has to be set
    ''' before the dialog loads.
    ''' </summary>
    Friend _youTubeClient As YouTubeStreamService

    Private Sub frmFacebookSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ButtonTheme.ApplyTheme(Me)
        UpdateLogin()

    End Sub

    Private Sub UpdateLogin()
        ' Resets to the logged-out look first, so an exception or an empty account name below
        ' leaves the settings disabled and the button reading Login.
        LoginButton.Text = "Login"
        lblUsername.Text = "Please click Login to continue"
        SettingsPanel.Enabled = False
        Try
            Dim Username As String = _youTubeClient.GetAccount()
            If Not String.IsNullOrEmpty(Username) Then
                lblUsername.Text = Username
                LoginButton.Text = "Logout"
                SettingsPanel.Enabled = True
            End If
        Catch ex As Exception
            Logger.WriteLine("YouTube.UpdateLogin", ex.ToString)
        End Try
    End Sub

    Private Sub Login(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoginButton.Click
        Try
            ' The caption set by UpdateLogin doubles as the login state: "Login" means authorize,
            ' and any other caption signs out.
            If LoginButton.Text = "Login" Then
                _youTubeClient.Authorize()
            Else
                _youTubeClient.SignOut()
            End If
            UpdateLogin()

        Catch ex As Exception
            Logger.Show(ex, "YouTube.Login")
        End Try
    End Sub

    Private Sub ChangeSteam()
        ' Only event mode fetches from YouTube; switching back to automatic leaves the loaded list
        ' as it was.
        If AutomaticRadio.Checked Then
            AutomaticPanel.Enabled = True
            EventPanel.Enabled = False
        Else
            AutomaticPanel.Enabled = False
            EventPanel.Enabled = True

            RefreshList()
        End If
    End Sub

    Private Sub RefreshList()
        Try
            ' The Using block ends the busy indicator even if loading throws; focus returns to the
            ' dialog only on success.
            Using New BusyIndicator("Please wait, loading Events from YouTube...")
                _youTubeClient.LoadBroadcasts(EventsComboBox)
            End Using
            Me.Focus()
        Catch ex As Exception
            Logger.Show(ex, "YouTube.RefreshList")
        End Try

    End Sub

    Private Sub rAutomatic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutomaticRadio.CheckedChanged

        ChangeSteam()
    End Sub

    Private Sub cmdRefreshEvents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshEventsButton.Click
        RefreshList()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Try
            ' Validation failures are thrown and shown by Logger.Show, which skips setting
            ' DialogResult, so the dialog stays open for correction.
            If AutomaticRadio.Checked Then
                If String.IsNullOrEmpty(TitleTextBox.Text) Then
                    Throw New Exception("Please enter a Title for the stream")
                End If

            Else
                Dim Selected As Object = EventsComboBox.SelectedItem
                If Selected Is Nothing Then
                    Throw New Exception("Please select an Event to stream to")
                End If
            End If
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            Logger.Show(ex, "YouTube.OK")
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub lnkYouTube_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles UsernameLabel.LinkClicked
        BrowserLauncher.OpenUrl("https://youtube.com/my_live_events")
    End Sub
End Class
End Namespace
