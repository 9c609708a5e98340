' The members of ReplayControl that its pieces call under other names than the ones they are
' written under, and the names the host and the mini panel call.
Partial Friend Class ReplayControl

    ''' <summary>
    ''' Joins the fields the handlers of the position zoom and list menus are written against to
    ''' the designer's controls.
    ''' </summary>
    Private Sub InitializeButtons()
        DelayMenu = PositionContextMenu
        DelayButton = PositionZoomButton
        DelayMenuItem = MoveToMenuItem
        ChannelMenuItem = CopyToMenuItem
    End Sub

    Private ReadOnly Property CopyToListMenu As ToolStripMenuItem
        Get
            Return CopyToMenuItem
        End Get
    End Property

    Private ReadOnly Property MoveToListMenu As ToolStripMenuItem
        Get
            Return MoveToMenuItem
        End Get
    End Property

    Private Sub UpdateLayout()
        UpdateRepeatImage()
    End Sub

    Private Sub UpdateExpandedState()
        UpdateRepeatImage()
    End Sub

    Public Sub RefreshPlayState()
        UpdateRepeatImage()
    End Sub

    Private Sub ApplyChannelMode()
        UpdateModeButtons()
    End Sub

    Private Function GetActiveOutputIndex() As Integer
        Return isStartColumnIndex()
    End Function

    Private Sub LoadComboItems(ByVal combo As ComboBox)
        FillDropDown(combo)
    End Sub

    ''' <summary>
    ''' Copy To list index (the list menu of the edit menu).
    ''' </summary>
    Private Sub SetChannelIndex(ByVal index As Integer)
        SendTo(index)
    End Sub

    ''' <summary>
    ''' Move To list index.
    ''' </summary>
    Private Sub SetDelayIndex(ByVal index As Integer)
        SendToOutput(index)
    End Sub

    ''' <summary>
    ''' Redraws the position bar for the zoom chosen.
    ''' </summary>
    Private Sub ApplyZoom()
        UpdateUserLabel()
    End Sub

    Public Sub SetEventText(ByVal clip As ChannelInfo, ByVal text As String, Optional ByVal column As Integer = -1)
        SetItemTextFor(clip, text, column)
    End Sub

    Public Sub SetSelectedEventText(ByVal text As String, Optional ByVal column As Integer = -1)
        SetSelectedText(text, column)
    End Sub

    Public Sub MoveSelectedUp()
        pull()
    End Sub

    Public Sub MoveSelectedDown()
        push()
    End Sub

    Public Sub ToggleRecording()
        TogglePause()
    End Sub

    Public Sub MarkBack(ByVal ticks As Long)
        Framestep(ticks)
    End Sub

    Public Sub PlayLastReplay()
        SelectLast()
    End Sub

    ''' <summary>
    ''' Whether the channel shown plays at the end of the recording; the position bar's label
    ''' turns red there.
    ''' </summary>
    Public Property AtEnd As Boolean
        Get
            Return ThumbnailView.BackColor = Color.DarkRed
        End Get
        Set(ByVal value As Boolean)
            If InvokeRequired Then
                BeginInvoke(New MethodInvoker(Sub() AtEnd = value))
            Else
                ThumbnailView.BackColor = If(value, Color.DarkRed, Color.DarkGreen)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Shows the event list greyed while it is rebuilt.
    ''' </summary>
    Public Sub ShowUpdating(ByVal updating As Boolean)
        If InvokeRequired Then
            BeginInvoke(New MethodInvoker(Sub() ShowUpdating(updating)))
        Else
            ChannelList.Enabled = Not updating
        End If
    End Sub

End Class
