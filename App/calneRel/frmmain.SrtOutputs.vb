' The main window's part for the SRT outputs: starting them, the "SRT" menu of the output settings,
' the SRT status button and the quality dialog.
Namespace calneRel
Partial Class frmmain

    Private Sub frmmain_LoadSrt(sender As Object, e As EventArgs)
        AppHost.StartSrt(Me)
        RefreshTimer.Start()
    End Sub

    Private Sub RefreshTimer_TickSrt(sender As Object, e As EventArgs) Handles RefreshTimer.Tick
        If AppState.Channel IsNot Nothing Then UpdateStreamExtRec()
    End Sub

    Private Sub frmmain_FormClosedSrt(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If AppState.Channel IsNot Nothing Then AppState.Channel.Dispose()
        AppState.Channel = Nothing
        If AppHost.MainForm Is Me Then AppHost.MainForm = Nothing
    End Sub

    ''' <summary>
    ''' The SRT entries are brought up to date each time the output settings menu opens, before the
    ''' "SRT" item can show them.
    ''' </summary>
    Private Sub cmOutputSettings_OpeningSrt(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmOutputSettings.Opening
        If AppState.Channel IsNot Nothing Then AppState.Channel.PopulateMenu(SRTToolStripMenuItem)
    End Sub

    Private Sub SRTToolStripMenuItem_DropDownItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles SRTToolStripMenuItem.DropDownItemClicked
        AppState.Channel.OnMenuClick(CType(e.ClickedItem, ToolStripMenuItem))
    End Sub

    ''' <summary>
    ''' The SRT status button shows while an output is enabled: orange while the enabled outputs
    ''' wait for a connection, red (on air) once one is connected.
    ''' </summary>
    Friend Sub UpdateStreamExtRec()
        Dim status As SRTStatus = AppState.Channel.GetStatus()
        pctSRT.Visible = status <> SRTStatus.Disabled
        If status = SRTStatus.EnabledAndConnected Then
            pctSRT.BackColor = Color.DarkRed
        Else
            pctSRT.BackColor = Color.DarkOrange
        End If
    End Sub

    ''' <summary>
    ''' The quality of the first SRT output, from its status button: the dialog shows the stored codec and bitrates (kbps);
    ''' Save stores them and brings the output in line.
    ''' </summary>
    Private Sub pctSRT_Click(sender As Object, e As EventArgs) Handles pctSRT.Click
        Try
            Dim item As SettingItem = AppState.StreamSettings.GetStreamSetting(0)
            Using f As New frmSRTQuality
                f.VideoCodecComboBox.Items.AddRange(New Object() {SRTVideoCodec.H264, SRTVideoCodec.HEVC})
                f.VideoCodecComboBox.SelectedItem = item.VideoCodec
                f.VideoBitrateTextBox.Text = CStr(item.VideoBandwidth \ 1000)
                f.AudioBitrateTextBox.Text = CStr(item.AudioBandwidth \ 1000)
                If f.ShowDialog(Me) <> DialogResult.OK Then Return
                item.VideoCodec = CType(f.VideoCodecComboBox.SelectedItem, SRTVideoCodec)
                item.VideoBandwidth = CInt(f.VideoBitrateTextBox.Text) * 1000
                item.AudioBandwidth = CInt(f.AudioBitrateTextBox.Text) * 1000
            End Using
            AppState.StreamSettings.SetStreamSetting(item)
            AppState.Channel.RefreshAll(True)
        Catch ex As Exception
            Logger.Show(ex, "SRT.Quality")
        End Try
    End Sub

End Class
End Namespace
