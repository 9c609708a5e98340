' Compact control that forwards its button clicks to the ReplayControl given to its constructor,
' which it keeps for its whole lifetime. The constructor sets each local button's tooltip from
' GetToolTipFor on one of that control's buttons. Clicks map to a refresh, a recording toggle,
' replaying the last recording, and two MarkBack calls that differ only in the amount passed.
' Setting IsRecording stores the flag and updates the record button through
' BrowserLauncher.SetButtonState, but only when the value changes. If updatebuttons is called off
' the UI thread, it reposts itself with BeginInvoke so the update runs there. ReleaseToolTip
' disposes the tooltip and clears the field, so a second call does nothing.
Partial Class UIReplayMini
    Dim _ui As ReplayControl
    Dim _on As Boolean
    Dim _tooltips As ToolTip = MessageDialogs.CreateToolTip()
    Public Sub New(ByVal UIReplay As ReplayControl)
        InitializeComponent()
        _ui = UIReplay
        _tooltips.SetToolTip(Me.cmdRecButton, _ui.GetToolTipFor(_ui.SortButton))
        _tooltips.SetToolTip(Me.ConfigButton, _ui.GetToolTipFor(_ui.ViewButton))
        _tooltips.SetToolTip(Me.cmdReplay, _ui.GetToolTipFor(_ui.ShuffleButton))
        _tooltips.SetToolTip(Me.cmdRMark5, _ui.GetToolTipFor(_ui.CopyButton))
        _tooltips.SetToolTip(Me.Mark10Button, _ui.GetToolTipFor(_ui.HelpButton))
    End Sub

    Private Sub cmdConfig_MouseClick(sender As Object, e As EventArgs) Handles ConfigButton.MouseClick
        _ui.NotifyRefresh()
    End Sub

    Private Sub cmdRecButton_MouseClick(sender As Object, e As MouseEventArgs) Handles cmdRecButton.MouseClick
        _ui.ToggleRecording()
    End Sub

    Private Sub cmdRMark5_MouseClick(sender As Object, e As MouseEventArgs) Handles cmdRMark5.MouseClick
        _ui.MarkBack(50000000)
    End Sub

    Private Sub cmdrMark10_MouseClick(sender As Object, e As MouseEventArgs) Handles Mark10Button.MouseClick
        _ui.MarkBack(100000000)
    End Sub

    Private Sub cmdReplay_MouseClick(sender As Object, e As MouseEventArgs) Handles cmdReplay.MouseClick
        _ui.PlayLastReplay()
    End Sub


    Private Sub updatebuttons()
        If Me.InvokeRequired Then
            Me.BeginInvoke(New NotifyCallback(AddressOf updatebuttons))
        Else
            BrowserLauncher.SetButtonState(Me.cmdRecButton, _on, False)
        End If
    End Sub

    Public Property IsRecording As Boolean
        Get
            Return _on
        End Get
        Set(value As Boolean)
            If value <> _on Then
                _on = value
                updatebuttons()
            End If
        End Set
    End Property

    Public Sub ReleaseToolTip()
        If Not _tooltips Is Nothing Then
            _tooltips.Dispose()
            _tooltips = Nothing
        End If
    End Sub

    Private Sub UIReplayMini_MouseClick(sender As Object, e As MouseEventArgs) Handles ConfigButton.MouseClick

    End Sub
End Class
