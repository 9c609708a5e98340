' Replay settings dialog: a section list picks which tab page is shown, and OK pushes the settings
' through the controller held in _controller before closing with OK. The music and tag buttons
' move text between file dialogs and the form's text boxes. _controller must be set before OK is
' pressed. Errors in the OK and file handlers are logged rather than closing the dialog.
Partial Friend Class ReplayConfigureForm
#Region " Declarations "

    ''' <summary>
    ''' Assigned from outside the form; the OK handler applies both settings and cameras through it.
    ''' </summary>
    Friend _controller As ReplayConfigControl

#End Region

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

#Region " Form Controls "

    Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles OkCmd.Click
        Try

            Me._controller.ApplySettings()

            ' Cameras are applied only while the controller's bitrate combo box is enabled, and
            ' always after ApplySettings.
            If Me._controller.BitrateComboBox.Enabled Then Me._controller.ApplyCameras()

            ' Reached only when both apply calls succeed; if either throws, the error is logged
            ' and the dialog stays open.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK

        Catch ex As Exception
            Logger.Show(ex, "Replay_ConfigureWindow")
        End Try
    End Sub

    Private Sub cmdCancel_Click(sender As System.Object, e As System.EventArgs) Handles CancelCmd.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub Replay_ConfigureHTML_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        ButtonTheme.Apply(Me)

        ' Setting index 0 raises SelectedIndexChanged, so the first section's tab shows when the
        ' form opens.
        Me.SectionMenu.SelectedIndex = 0

    End Sub

    Private Sub tMenu_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles SectionMenu.SelectedIndexChanged

        Dim menuIndex As String = Me.SectionMenu.SelectedItem.ToString

        ' Matches the item text exactly; any other text leaves the current tab unchanged.
        Select Case menuIndex
            Case "Session"
                Me.PageTabs.SelectedTab = Me.SessionTab
            Case "Events"
                Me.PageTabs.SelectedTab = Me.EventsTab
            Case "Tags"
                Me.PageTabs.SelectedTab = Me.TagsTab
            Case "Music"
                Me.PageTabs.SelectedTab = Me.MusicTab
            Case "Options"
                Me.PageTabs.SelectedTab = Me.OptionsTab
        End Select

    End Sub

    Private Sub cmdBrowseMusic_Click(sender As System.Object, e As System.EventArgs) Handles BrowseMusicButton.Click
        Try
            Using fDialog As New OpenFileDialog
                ' The dialog is prefilled only when the box holds an existing file path, so empty
                ' or stale text is ignored.
                If IO.File.Exists(Me.MusicFileBox.Text) Then
                    fDialog.InitialDirectory = IO.Path.GetDirectoryName(Me.MusicFileBox.Text)
                    fDialog.FileName = IO.Path.GetFileName(Me.MusicFileBox.Text)
                End If
                fDialog.Filter = "Music Files (*.wav, *.mp3)|*.wav;*.mp3"
                If fDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Me.MusicFileBox.Text = fDialog.FileName
                End If
            End Using
        Catch ex As Exception
            Logger.Show(ex, "BrowseMusic_Click")
        End Try
    End Sub

    Private Sub cmdImportTags_Click(sender As System.Object, e As System.EventArgs) Handles ImportTagsButton.Click
        Try
            Using fDialog As New OpenFileDialog
                fDialog.Filter = "Text Files (*.txt)|*.txt"
                If fDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' Replaces the whole box with the file's full text.
                    Me.TagsBox.Text = IO.File.ReadAllText(fDialog.FileName)
                End If
            End Using
        Catch ex As Exception
            Logger.Show(ex, "ImportTags_Click")
        End Try
    End Sub

    Private Sub cmdExportTags_Click(sender As System.Object, e As System.EventArgs) Handles ExportTagsButton.Click
        Try
            Using fDialog As New SaveFileDialog
                fDialog.Filter = "Text Files (*.txt)|*.txt"
                If fDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' Overwrites the chosen file if it already exists.
                    IO.File.WriteAllText(fDialog.FileName, Me.TagsBox.Text)
                End If
            End Using
        Catch ex As Exception
            Logger.Show(ex, "ExportTags_Click")
        End Try
    End Sub

#End Region

End Class
