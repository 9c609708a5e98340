' The main window's part for Instant Replay: the "Instant Replay" button opens a session folder as
' a replay input.
Namespace calneRel
Partial Class frmmain

    ''' <summary>
    ''' Asks for the session folder as the replay configuration does (opening at the folder of the
    ''' last session), checks it, and opens the session as an input with its panel; the folder goes
    ''' into the recent sessions.
    ''' </summary>
    Private Sub cmdReplay_Click(sender As Object, e As EventArgs) Handles cmdReplay.Click
        Try
            Using picker As New ReplayFolderPicker()
                Dim recent As Collections.Specialized.StringCollection = AppConfig.Default.RecentReplay
                If recent IsNot Nothing AndAlso recent.Count > 0 AndAlso IO.Directory.Exists(recent(recent.Count - 1)) Then picker.SelectedPath = recent(recent.Count - 1)
                If picker.Prompt() <> DialogResult.OK Then Return
                ReplayRecorder.ValidateSessionFolder(picker.SelectedPath)
                AppHost.OpenReplay(picker.SelectedPath)
                If AppConfig.Default.RecentReplay Is Nothing Then AppConfig.Default.RecentReplay = New Collections.Specialized.StringCollection()
                If Not AppConfig.Default.RecentReplay.Contains(picker.SelectedPath) Then AppConfig.Default.RecentReplay.Add(picker.SelectedPath)
                AppConfig.Default.Save()
            End Using
        Catch ex As Exception
            Logger.Show(ex, "Replay_Open")
        End Try
    End Sub

End Class
End Namespace
