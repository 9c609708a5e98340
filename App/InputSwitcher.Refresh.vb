' The replay part of the input list: a second input shown in another input's panel, the loop and
' shortcut refreshes, the control that has the keys, and whether the list is closing.
Partial Friend Class InputSwitcher

    Private m_Closing As Boolean

    ''' <summary>
    ''' The control the replay panel's keys go to.
    ''' </summary>
    Public Property FocusedControl As Control

    ''' <summary>
    ''' Shows the input's title and clicks in a panel of another input (the replay's channel B in
    ''' the replay panel's strip).
    ''' </summary>
    Public Sub ShowInputPanel(ByVal panel As Panel, ByVal input As CallPanelBase)
        If panel Is Nothing Then Return
        Dim p As New Panel With {.Width = 160, .Height = panel.Height, .Left = panel.Width, .BackColor = panel.BackColor}
        input.SetupPanel(p)
        Me.WireClicks(p, input)
        panel.Controls.Add(p)
        p.BringToFront()
        panel.Width += p.Width
    End Sub

    Public Function IsClosing() As Boolean
        Return m_Closing
    End Function

    Friend Sub SetClosing()
        m_Closing = True
    End Sub

    ''' <summary>
    ''' An input's loop setting changed: the list tells its listeners.
    ''' </summary>
    Public Sub UpdateLoop(ByVal input As CallPanelBase)
        RaiseEvent InputsChanged(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' The inputs' names changed: the shortcut store and web remote see new shortcut pages.
    ''' </summary>
    Public Sub RefreshShortcuts()
        If AppState.Host IsNot Nothing Then AppState.Host.WebRemote.MarkChanged()
    End Sub

End Class
