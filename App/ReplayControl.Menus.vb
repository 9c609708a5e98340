' Event handlers for this part of ReplayControl: they lay out and show or hide child controls,
' build and show the position-zoom and channel menus, and turn clicks, key presses and drops into
' the control's own events. Most handlers change a private field (_dropDownOpen, _expanded,
' _channelMode, _markInTicks, _markOutTicks) and then call a helper that applies it, before
' raising an event. The raise comes after the helper, so listeners see the updated state. Several
' search-combo handlers share RaiseClicked, and several of them also move focus to CancelButton.
Imports calneRel.Replay

Partial Friend Class ReplayControl
    Inherits UserControl

    Friend WithEvents DelayMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DelayButton As ActionButton
    Friend WithEvents DelayMenuItem As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Opens ItemContextMenu at the seek bar's top-left corner (Point.Empty is relative to
    ''' SeekBar), opening upward and to the right.
    ''' </summary>
    Private Sub ShowChannelMenu(sender As Object, e As System.EventArgs) Handles SeekBar.ButtonClick

        ItemContextMenu.Show(SeekBar, Point.Empty, ToolStripDropDownDirection.AboveRight)
    End Sub
    ''' <summary>
    ''' Flips the drop-down flag and shows it on the help button before raising DragStarted. The
    ''' mouse args are passed on unchanged.
    ''' </summary>
    Private Sub ToggleDropDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles HelpLinkButton.MouseClick

        _dropDownOpen = Not _dropDownOpen
        SetButtonState(HelpLinkButton, _dropDownOpen)
        RaiseEvent DragStarted(Me, e)
    End Sub
    ''' <summary>
    ''' Centres three controls horizontally in ContentPanel, and keeps two of them from sliding left
    ''' over a neighbour. For example, with a width of 500 and MainPanel 200 wide, mainLeft is 150;
    ''' if RefreshButton.Right is 180, MainPanel is pushed to 180. CInt rounds halves to even, so
    ''' 301 / 2 gives 150.
    ''' </summary>
    Private Sub LayoutButtons(sender As Object, e As System.EventArgs) Handles ContentPanel.SizeChanged

        SidePanel.Left = CInt((ContentPanel.Width - SidePanel.Width) / 2)

        Dim mainLeft As Integer = CInt((ContentPanel.Width - MainPanel.Width) / 2)
        If mainLeft <= RefreshButton.Right Then mainLeft = RefreshButton.Right
        MainPanel.Left = mainLeft

        Dim searchLeft As Integer = CInt((ContentPanel.Width - SearchButton.Width) / 2)
        ' SearchButton keeps a 4-pixel gap to the right of StatusLabel3 when the centred position
        ' would touch or overlap it.
        If searchLeft <= StatusLabel3.Right + 4 Then searchLeft = StatusLabel3.Right + 4
        SearchButton.Left = searchLeft
    End Sub
    ''' <summary>
    ''' Hides ListPanel whenever its left edge touches or passes SidePanel's right edge. The check
    ''' runs only when ListPanel itself moves.
    ''' </summary>
    Private Sub UpdateOverflowVisibility(sender As Object, e As System.EventArgs) Handles ListPanel.LocationChanged
        If ListPanel.Left <= SidePanel.Right Then
            ListPanel.Visible = False
        Else
            ListPanel.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Same rule for ExportButton against MainPanel. It is checked only when ExportButton moves,
    ''' not when MainPanel is repositioned by LayoutButtons.
    ''' </summary>
    Private Sub UpdateScrollButtonVisibility(sender As Object, e As System.EventArgs) Handles ExportButton.LocationChanged
        If ExportButton.Left <= MainPanel.Right Then
            ExportButton.Visible = False
        Else
            ExportButton.Visible = True
        End If
    End Sub
    Private Sub RaiseLeftClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles TitleLabel.MouseClick
        RaiseEvent LoopToggled(Me, e)
    End Sub

    Private Sub RaiseRightClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles SubtitleLabel.MouseClick

        RaiseEvent SpeedChanged(Me, e)
    End Sub

    ''' <summary>
    ''' Fills the combo's items just before its list opens, then sends focus to CancelButton.
    ''' </summary>
    Private Sub HandleComboEnter(sender As Object, e As System.EventArgs) Handles CategoryCombo.DropDown
        LoadComboItems(CType(sender, ComboBox))

        CancelButton.Focus()
    End Sub

    ''' <summary>
    ''' The combo, not Me, is passed as the sender of FocusChanged.
    ''' </summary>
    Private Sub RaiseComboChanged(sender As Object, e As System.EventArgs) Handles CategoryCombo.GotFocus
        RaiseEvent FocusChanged(CategoryCombo, e)
    End Sub
    ''' <summary>
    ''' Common exit for the search actions below: Enter in the combo, an icon click, clearing, and a
    ''' selection change all raise DragEnded through here.
    ''' </summary>
    Private Sub RaiseClicked()
        RaiseEvent DragEnded(Me, EventArgs.Empty)
    End Sub

    Private Sub HandleSearchKeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles CategoryCombo.KeyPress

        ' Only the Enter key (carriage return) accepts. Focus leaves the combo before the event is
        ' raised.
        If e.KeyChar = ControlChars.Cr Then
            CancelButton.Focus()
            RaiseClicked()
        End If
    End Sub
    Private Sub HandleSearchAccepted(sender As Object, e As System.EventArgs) Handles IconPicture.MouseClick
        RaiseClicked()
    End Sub
    Private Sub ClearSearch(sender As Object, e As System.EventArgs) Handles StatusLabel3.MouseClick
        ' The text is cleared first so DragEnded listeners read an empty combo.
        CategoryCombo.Text = ""
        RaiseClicked()
    End Sub

    Private Sub HandleSearchLeave(sender As Object, e As System.EventArgs) Handles CategoryCombo.SelectedIndexChanged

        RaiseClicked()

        CancelButton.Focus()
    End Sub
    ''' <summary>
    ''' Toggles the expanded state and applies it before ZoomChanged is raised.
    ''' </summary>
    Private Sub ToggleExpanded(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles NoteLabel.MouseClick

        _expanded = Not _expanded
        UpdateExpandedState()
        RaiseEvent ZoomChanged(Me, e)
    End Sub
    Private Sub RaiseDismissed(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles HintLabel2.MouseClick
        RaiseEvent EnableChanged(Me, EventArgs.Empty)
    End Sub
    ''' <summary>
    ''' Raises ScrollChanged to move the selected channels onto the channel under the drop point.
    ''' Nothing happens with no selection, with a drop on empty space, or with a drop onto one of
    ''' the selected items.
    ''' </summary>
    Private Sub HandleChannelDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles ChannelList.DragDrop

        If ChannelList.SelectedItems.Count = 0 Then Return


        ' Determine point dragged to
        Dim p As Point = ChannelList.PointToClient(New Point(e.X, e.Y))
        Dim item As ListViewItem = ChannelList.GetItemAt(p.X, p.Y)

        If item IsNot Nothing Then
            Dim args As New ReplayChannelEventArgs

            Dim selectedInputs As New List(Of ChannelInfo)
            For Each o As ListViewItem In ChannelList.SelectedItems
                ' Each item's Tag is expected to hold a ChannelInfo. The cast fails for any other
                ' object.
                selectedInputs.Add(CType(o.Tag, ChannelInfo))
            Next
            args.Index = _channelIndex ' channel #
            args.Channels = selectedInputs.ToArray
            args.Target = CType(item.Tag, ChannelInfo)

            ' Contains uses ChannelInfo's equality, so dropping onto a dragged item raises
            ' nothing.
            If selectedInputs.Contains(args.Target) Then Return

            RaiseEvent ScrollChanged(Me, args)
        End If

    End Sub

    ''' <summary>
    ''' One handler for three labels, told apart by reference: OffsetLabel selects AB, HeightLabel
    ''' selects A, and anything else (WidthLabel) selects B.
    ''' </summary>
    Private Sub HandleModeClick(sender As Object, e As System.EventArgs) Handles OffsetLabel.MouseClick, WidthLabel.MouseClick, HeightLabel.MouseClick

        If (sender Is OffsetLabel) Then
            _channelMode = ReplayChannelMode.AB
        ElseIf (sender Is HeightLabel) Then
            _channelMode = ReplayChannelMode.A
        Else
            _channelMode = ReplayChannelMode.B
        End If

        ' The mode is applied and the channels refreshed before ReplayLoaded, so listeners see the
        ' new list.
        ApplyChannelMode()
        RefreshChannels()
        RaiseEvent ReplayLoaded(Me, EventArgs.Empty)
    End Sub
    Private Sub ShowDelayMenu(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DelayButton.MouseClick

        ' Create items 
        If DelayMenu.Items.Count = 0 Then
            Dim mnuTitle As ToolStripMenuItem = CType(DelayMenu.Items.Add("Position Zoom"), ToolStripMenuItem)
            mnuTitle.Font = New Font(mnuTitle.Font, FontStyle.Bold)
            ' The bold title is disabled, so both the check loop and the click handler skip it.
            mnuTitle.Enabled = False
            DelayMenu.Items.Add("-")

            Dim mnu As ToolStripMenuItem
            mnu = CType(DelayMenu.Items.Add("100%"), ToolStripMenuItem) : mnu.Tag = -1
            mnu = CType(DelayMenu.Items.Add("1 Hour"), ToolStripMenuItem) : mnu.Tag = 3600000
            mnu = CType(DelayMenu.Items.Add("30 Minutes"), ToolStripMenuItem) : mnu.Tag = 1800000
            mnu = CType(DelayMenu.Items.Add("10 Minutes"), ToolStripMenuItem) : mnu.Tag = 600000
            mnu = CType(DelayMenu.Items.Add("5 Minutes"), ToolStripMenuItem) : mnu.Tag = 300000
            mnu = CType(DelayMenu.Items.Add("1 Minute"), ToolStripMenuItem) : mnu.Tag = 60000
        End If

        ' Check selected one 
        For Each item As ToolStripItem In DelayMenu.Items
            ' Only enabled menu items are considered. CLng(Nothing) is 0, so an item without a tag
            ' falls into Case 0 and is left unchanged.
            If TypeOf item Is ToolStripMenuItem AndAlso item.Enabled Then
                Dim mni As ToolStripMenuItem = CType(item, ToolStripMenuItem)
                Select Case CLng(item.Tag)
                    Case 0
                        Continue For
                    ' A Case can hold a variable in VB: the item whose tag equals the current
                    ' _markInTicks is checked and all others are cleared. For example, 600000
                    ' checks "10 Minutes".
                    Case _markInTicks
                        mni.Checked = True
                    Case Else
                        mni.Checked = False
                End Select
            End If
        Next

        DelayMenu.Show(DelayButton, Point.Empty, ToolStripDropDownDirection.AboveRight)
    End Sub
    Private Sub HandleDelayItemClicked(sender As Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles DelayMenu.ItemClicked

        ' Check it 
        If Not e.ClickedItem.Enabled Then Return
        Dim lzoom As Long = CLng(e.ClickedItem.Tag)
        If lzoom = 0 Then Return

        ' Assign
        _markInTicks = lzoom
        _markOutTicks = -1
        ApplyZoom()
    End Sub
    ''' <summary>
    ''' Shared by two drop-down menus. Each clicked item's Tag must convert to an Integer index, and
    ''' the sender decides whether it sets the delay index or the channel index.
    ''' </summary>
    Private Sub HandleMenuItemClicked(sender As Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ChannelMenuItem.DropDownItemClicked, DelayMenuItem.DropDownItemClicked

        Dim index As Integer = CInt(e.ClickedItem.Tag)
        If (sender Is DelayMenuItem) Then
            SetDelayIndex(index)
        Else
            SetChannelIndex(index)
        End If

    End Sub

    ''' <summary>
    ''' Delegate types for the control's events. Most take plain EventArgs; some take
    ''' ReplayChannelEventArgs or ChannelChangeEventArgs, and a handler must match the exact
    ''' argument type.
    ''' </summary>
    Public Delegate Sub ActionHandler1(sender As Object, e As System.EventArgs)
    Public Delegate Sub SpeedState(sender As Object, e As System.EventArgs)
    Public Delegate Sub ActionHandler28(sender As Object, e As ReplayChannelEventArgs)
    Public Delegate Sub ActionHandler29(sender As Object, e As System.EventArgs)
    Public Delegate Sub ActionHandler30(sender As Object, e As System.EventArgs)
    Public Delegate Sub ActionHandler31(sender As Object, e As ChannelChangeEventArgs)
    Public Delegate Sub ActionHandler32(sender As Object, e As System.EventArgs)
    Public Delegate Sub ActionHandler33(sender As Object, e As System.EventArgs)
    Public Delegate Sub ActionHandler34(sender As Object, e As System.EventArgs)
    Public Delegate Sub ActionHandler35(sender As Object, e As System.EventArgs)
    Public Delegate Sub ActionHandler36(sender As Object, e As System.EventArgs)
    Public Delegate Sub ActionHandler37(sender As Object, e As System.EventArgs)
    Public Delegate Sub ActionHandler38(sender As Object, e As System.EventArgs)
    Public Delegate Sub ActionHandler39(sender As Object, e As ReplayChannelEventArgs)
    Public Delegate Sub ActionHandler40(sender As Object, e As ReplayChannelEventArgs)
    Public Delegate Sub ActionHandler41(sender As Object, e As System.EventArgs)
    Public Delegate Sub ActionHandler42(sender As Object, e As ReplayChannelEventArgs)
    Public Delegate Sub ActionHandler43(sender As Object, e As System.EventArgs)
    Public Delegate Sub ActionHandler44(sender As Object, e As System.EventArgs)
    Public Delegate Sub ActionHandler2(sender As Object, e As System.EventArgs)
    Public Delegate Sub ActionHandler3(sender As Object, e As System.EventArgs)
    Public Delegate Sub ActionHandler4(sender As Object, e As System.EventArgs)
    Public Delegate Sub ActionHandler5(sender As Object, e As System.EventArgs)
    Public Delegate Sub ActionHandler6(sender As Object, e As ReplayChannelEventArgs)
    Public Delegate Sub ActionHandler7(sender As Object, e As System.EventArgs)
    Public Delegate Sub ActionHandler8(sender As Object, e As System.EventArgs)
    Public Delegate Sub ActionHandler9(sender As Object, e As System.EventArgs)
    Public Delegate Sub ActionHandler10(sender As Object, e As System.EventArgs)
    Public Delegate Sub ActionHandler11(sender As Object, e As System.EventArgs)
    Public Delegate Sub ActionHandler12(sender As Object, e As ReplayChannelEventArgs)
    Public Delegate Sub ActionHandler13(sender As Object, e As System.EventArgs)
    Public Delegate Sub ActionHandler14(sender As Object, e As ReplayChannelEventArgs)
    Public Delegate Sub ActionHandler15(sender As Object, e As ReplayChannelEventArgs)
    Public Delegate Sub ActionHandler16(sender As Object, e As ReplayChannelEventArgs)
    Public Delegate Sub ActionHandler17(sender As Object, e As ReplayChannelEventArgs)
    Public Delegate Sub ActionHandler18(sender As Object, e As ReplayChannelEventArgs)
    Public Delegate Sub ActionHandler19(sender As Object, e As System.EventArgs)
    Public Delegate Sub ActionHandler20(sender As Object, e As System.EventArgs)
    Public Delegate Sub ActionHandler21(sender As Object, e As ReplayChannelEventArgs)
    Public Delegate Sub ActionHandler22(sender As Object, e As ReplayChannelEventArgs)
    Public Delegate Sub ActionHandler23(sender As Object, e As System.EventArgs)
    Public Delegate Sub ActionHandler24(sender As Object, e As System.EventArgs)
    Public Delegate Sub ActionHandler25(sender As Object, e As System.EventArgs)
    Public Delegate Sub ActionHandler26(sender As Object, e As System.EventArgs)
End Class
