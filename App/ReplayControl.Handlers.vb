' Handles the replay control's buttons, sliders, channel list and context menus, turning most user
' actions into events raised to the owner. It also keeps the position label and zoom slider in
' step with the tick fields. The update timer drives periodic work: it flushes held-back preview
' requests, refreshes the label after a pause, and raises status events on every 10th and 50th
' tick. Preview seeks from the zoom slider and clip nudges go through RequestRefresh, which keeps
' only the newest pending value. Several methods check InvokeRequired and re-post themselves with
' BeginInvoke, so control updates happen on the UI thread. Button groups built in AttachRecorder
' are matched back to indexes and Tag values by the click handlers, so array order and Tag numbers
' must stay consistent with them.
Option Strict Off
Option Explicit On

Partial Friend Class ReplayControl
    Inherits UserControl

    ''' <summary>
    ''' Builds the label text and the zoom slider's range, value and tick spacing from the tick
    ''' fields. It writes them and raises PositionChanged only when something differs from what the
    ''' controls already show.
    ''' </summary>
    Private Sub UpdateUserLabel()
        Dim labelString As String = _currentSearch
        ' The selected event name is prefixed only while the scroll amount is positive and the
        ' position is not negative; otherwise the label shows the search text alone.
        If _scrollAmount > 0 And _positionTicks >= 0 Then
            If ThumbnailView.BackColor = Color.DarkGreen And _lastTicks <= 10000 Then ThumbnailView.BackColor = Color.DarkRed
            labelString = _selectedEventName & " - " & labelString
        End If


        ' Both ends are divided by 10000 and rounded to Long, so the slider works in those units;
        ' bmp is the current value in the same units.
        Dim outlength As Long = CType(_replayEndTicks / 10000, Long)
        Dim bmp As Long = CType(_replayStartTicks / 10000, Long)

        ' Tick spacing is a hundredth of the length, e.g. a length of 60000 gives a tick every
        ' 600.
        Dim outmins As Long = CType(outlength / 100, Long)

        Dim outstartaudio As Long = 0
        Dim outendaudio As Long = outlength

        ' With a positive width in _markInTicks, the slider shows only a window of that width
        ' starting at _markOutTicks instead of the whole length.
        If _markInTicks > 0 Then
            ' The window is re-placed when unset (-1) or when bmp falls outside it, and is then
            ' centred on bmp. For example, bmp 5000 and width 2000 give a start of 4000 and a
            ' window of 4000 to 6000; the start is clamped at 0 near the beginning.
            If _markOutTicks = -1 OrElse (bmp < _markOutTicks Or bmp > (_markOutTicks + _markInTicks)) Then
                _markOutTicks = CType(bmp - _markInTicks / 2, Long)
                If _markOutTicks < 0 Then _markOutTicks = 0
            End If

            outstartaudio = _markOutTicks
            outendaudio = _markOutTicks + _markInTicks
        End If

        If outstartaudio < 0 Then outstartaudio = 0
        ' The end is clamped to the full length, so near the end the window can be narrower than
        ' its width.
        If outendaudio > outlength Then outendaudio = outlength

        ' Or here evaluates every comparison, and the block runs if any one differs, so repeated
        ' calls with unchanged state raise no PositionChanged.
        If DirectCast(ThumbnailView, Label).Text <> labelString Or ZoomSlider.RangeMaximum <> outendaudio Or ZoomSlider.RangeMinimum <> outstartaudio Or ZoomSlider.ClampedValue <> bmp Or ZoomSlider.TickInterval <> outmins Then
            DirectCast(ThumbnailView, Label).Text = labelString
            ZoomSlider.RangeMinimum = outstartaudio
            ZoomSlider.RangeMaximum = outendaudio
            ZoomSlider.ClampedValue = bmp
            ZoomSlider.TickInterval = outmins


            RaiseEvent PositionChanged(Me, EventArgs.Empty)
        End If

    End Sub


    ''' <summary>
    ''' Runs on each UpdateTimer tick; two counters make parts of it run only every 10th or 50th
    ''' tick.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles UpdateTimer.Tick

        ' The flag is cleared first, so the label refresh and progress update run once per pause
        ' rather than on every tick.
        If _isPaused Then
            _isPaused = False
            UpdateUserLabel()
            ThumbnailView.Progress = _scrollAmount
        End If



        ' Sends any preview value that RequestRefresh held back because it arrived within 100 ms
        ' of the last one.
        CheckLastRefresh()

        _speedIndex += 1

        ' Every 50th tick raises VolumeChanged. The timer is disabled while handlers run so it
        ' cannot tick during them, and Finally turns it back on even if a handler throws.
        If _speedIndex >= 50 Then
            _speedIndex = 0
            Try
                UpdateTimer.Enabled = False
                RaiseEvent VolumeChanged(Me, e)
            Finally
                UpdateTimer.Enabled = True
            End Try
        End If

        _channelIndex2 += 1
        ' Every 10th tick refreshes the second subtitle. While seeking it shows the host's current
        ' time and session file name on two lines; otherwise it is blanked. RecordStarted is
        ' raised either way.
        If _channelIndex2 >= 10 Then
            _channelIndex2 = 0
            If _isSeeking Then
                SubtitleLabel2.Text = _host.GetCurrentTime().ToString("yyyy-MM-dd HH:mm:ss") & Chr(13) & Chr(10) & _host.GetSessionFileName() & " remaining"
            Else
                SubtitleLabel2.Text = ""
            End If
            RaiseEvent RecordStarted(Me, EventArgs.Empty)
        End If


    End Sub


    ''' <summary>
    ''' A _previewTicks value of -1 means nothing is pending. A value of zero or more is sent once
    ''' as the Duration of ApplyRequested: it is reset to -1 before the event, and the send time is
    ''' recorded for the 100 ms throttle.
    ''' </summary>
    Private Sub CheckLastRefresh()
        If _previewTicks >= 0 Then
            _lastUpdateTime = Now
            Dim pl As New ReplayChannelEventArgs
            pl.Duration = _previewTicks
            _previewTicks = -1
            RaiseEvent ApplyRequested(Me, pl)
        End If
    End Sub


    ''' <summary>
    ''' The newest value always replaces any pending one. It is sent at once only if the last send
    ''' was at least 100 ms ago; otherwise the timer sends it. A negative value is never sent.
    ''' </summary>
    Private Sub RequestRefresh(ByVal a As Long)
        _previewTicks = a
        If _lastUpdateTime <= Now.AddMilliseconds(-100) Then CheckLastRefresh()
    End Sub


    Private Sub ChannelList_ItemActivate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChannelList.ItemActivate
        ' Activating an item exports only when the session's DoubleClickPlay setting is on,
        ' passing the live flag as the mute argument.
        If _host.Session.DoubleClickPlay Then RaiseTimelineExport(True, _isLive, False, False)
    End Sub


    ''' <summary>
    ''' Packs the four flags into event args under different names: doAudio goes to IsVisible,
    ''' doMute to IsEnabled, doDisplayAudio to IsPinned and AudioExportSeparately to IsAll.
    ''' </summary>
    Private Sub RaiseTimelineExport(ByVal doAudio As Boolean, ByVal doMute As Boolean, ByVal doDisplayAudio As Boolean, ByVal AudioExportSeparately As Boolean)
        Dim pk As New ReplayChannelEventArgs
        pk.IsPinned = doDisplayAudio
        pk.IsAll = AudioExportSeparately
        pk.IsVisible = doAudio
        pk.IsEnabled = doMute

        RaiseEvent ColumnNumber(Me, pk)

    End Sub

    Private Sub ListView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ChannelList.MouseDown
        ' The context menu opens at the click point only for right clicks on the item area, not on
        ' the column header.
        If e.Button = System.Windows.Forms.MouseButtons.Right AndAlso Not ChannelList.IsOnHeader(e.Location) Then
            ListContextMenu.Show(ChannelList, e.Location)
        End If
    End Sub

    Private Sub ListView1_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ChannelList.MouseClick
        If e.Button = MouseButtons.Left Then
            If e.Clicks = 1 Then
            End If
        End If
    End Sub


    Private Sub File_List_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChannelList.EventSelected
        ' Any EventSelected notification from the list raises RecordStopped with no data.
        RaiseEvent RecordStopped(Me, EventArgs.Empty)
    End Sub


    Private Sub File_List_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChannelList.SelectedIndexChanged
        ' Selection changes are ignored while _isBusy is set; otherwise the selection is copied
        ' and SeekRequested is raised.
        If Not _isBusy Then
            UpdateSelection(True)
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds _eventsA from the Tag of each selected item in list order, or as an empty array
    ''' when nothing is selected. SeekRequested is raised with that array only when the flag is
    ''' True.
    ''' </summary>
    Public Sub UpdateSelection(ByVal raiseevent_Renamed As Boolean)
        If ChannelList.SelectedItems.Count = 0 Then
            _eventsA = New ChannelInfo() {}
        Else

            Dim itemlist As New List(Of ChannelInfo)
            For Each item As ListViewItem In ChannelList.SelectedItems
                itemlist.Add(DirectCast(item.Tag, ChannelInfo))
            Next

            _eventsA = itemlist.ToArray
        End If


        If raiseevent_Renamed Then
            Dim bl As New ReplayChannelEventArgs
            bl.Channels = _eventsA

            RaiseEvent SeekRequested(Me, bl)
        End If

    End Sub


    Private Sub I_CheckForKeyboardInput(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChannelList.TagDropDown
        ' The sender must be the ComboBox being opened; any other type fails the DirectCast.
        FillDropDown((DirectCast(sender, ComboBox)))
    End Sub

    Private Sub FillDropDown(ByVal drop As ComboBox)
        ' BeginUpdate and EndUpdate keep the box from redrawing while it is cleared and refilled
        ' with the session's tags.
        drop.BeginUpdate()
        drop.Items.Clear()
        drop.Items.AddRange(_host.Session.Tags)
        drop.EndUpdate()
    End Sub

    Private Sub File_List_FileChanged(ByVal sender As Object, ByVal e As ChannelChangeEventArgs) Handles ChannelList.TextEdited

        ' The edited text goes to the first selected item, in that item's own default column,
        ' before focus is moved to CancelButton.
        SetSelectedText(e.Text, -1)

        File_List_FocusList()

    End Sub

    Private Sub File_List_Command(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChannelList.UnhandledKeyDown
        RaiseEvent FocusChanged(sender, e)
    End Sub

    Private Sub File_List_FocusList()
        CancelButton.Focus()
    End Sub

    ''' <summary>
    ''' Off the UI thread it re-posts itself with BeginInvoke and returns at once. On the UI thread
    ''' it changes only the first selected item, and does nothing if none is selected.
    ''' </summary>
    Public Sub SetSelectedText(ByVal text As String, Optional ByVal col As Integer = -1)
        If InvokeRequired Then
            BeginInvoke(New NotifyCallback(Sub() SetSelectedText(text, col)))
        Else
            If ChannelList.SelectedItems.Count > 0 Then
                Dim sitem As ListViewItem = ChannelList.SelectedItems(0)
                SetItemText(sitem, text, col)
            End If
        End If
    End Sub


    Private Sub SetItemText(ByVal index As ListViewItem, ByVal text As String, Optional ByVal col As Integer = -1)


        Dim tfile As ChannelInfo = DirectCast(index.Tag, ChannelInfo)
        If tfile IsNot Nothing Then

            ' A negative col falls back to the item's own TextColumn value. A col beyond the length of
            ' Texts is silently ignored.
            If col < 0 Then col = tfile.TextColumn
            If tfile.Texts IsNot Nothing AndAlso tfile.Texts.Length > col Then
                If tfile.Texts(col) <> text Then
                    tfile.Texts(col) = text
                    ' Sub-item columns sit 5 places after the Texts indexes, e.g. col 2 writes
                    ' sub-item 7; nothing is written when the text is unchanged.
                    index.SubItems(5 + col).Text = text
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Finds the list row whose Tag is this exact object, compared by reference and not by value,
    ''' and updates only the first match; with no match nothing changes.
    ''' </summary>
    Public Sub SetItemTextFor(ByVal index As ChannelInfo, ByVal text As String, Optional ByVal col As Integer = -1)
        If InvokeRequired Then
            BeginInvoke(New NotifyCallback(Sub() SetItemTextFor(index, text, col)))
        Else
            For Each item As ListViewItem In ChannelList.Items
                If Object.ReferenceEquals(item.Tag, index) Then
                    SetItemText(item, text, col)
                    Exit For
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Returns 0 in AB or A mode and 1 in any other mode, choosing which _speedSteps slot a picked
    ''' camera is written to.
    ''' </summary>
    Private Function isStartColumnIndex() As Integer
        If _channelMode = calneRel.Replay.ReplayChannelMode.AB Or _channelMode = calneRel.Replay.ReplayChannelMode.A Then
            Return 0
        Else : Return 1
        End If
    End Function
    Private Sub Figure_Start1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChannelList.CameraPicked

        _speedSteps(isStartColumnIndex()) = ChannelList.PickedCamera


        RefreshChannels()
        RaiseEvent CamerasSelected(Me, e)


    End Sub
    Private Sub SelectionStop_MouseClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchButton.MouseClick
        ' The condition reduces to _isInitialized Or _isSeeking: the flag can always be switched
        ' off, but switched on only while seeking.
        If _isInitialized Or (Not _isInitialized And _isSeeking) Then
            _isInitialized = Not _isInitialized
            ApplyReverse()
            RaiseEvent LiveToggled(Me, System.EventArgs.Empty)
        End If
    End Sub

    Private Sub SaveOut_MouseClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResizeButton.MouseClick
        RaiseEvent ReplayClosed(Me, System.EventArgs.Empty)
    End Sub

    Private Sub PlayOther_MouseClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FilterButton.MouseClick
        RaiseEvent PreviewBClicked(Me, System.EventArgs.Empty)
    End Sub
    Private Sub ZoomSlider_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomSlider.Scroll

        ' The slider value is converted with MillisecondsToTicks and goes through the throttle, so
        ' scroll steps closer than 100 ms apart send only the latest value.
        RequestRefresh(BrowserLauncher.MillisecondsToTicks(ZoomSlider.ClampedValue))

    End Sub

    Private Sub Pause_MouseClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SortButton.MouseClick
        TogglePause()
    End Sub
    ''' <summary>
    ''' Flips the seeking state, applies it with ApplyOutput, then raises RecordingToggled; the same
    ''' state decides the timer's subtitle text.
    ''' </summary>
    Public Sub TogglePause()
        _isSeeking = Not _isSeeking

        ApplyOutput()

        RaiseEvent RecordingToggled(Me, System.EventArgs.Empty)
    End Sub


    Private Sub Ablel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewButton.MouseClick
        NotifyRefresh()
    End Sub


    Public Sub NotifyRefresh()
        RaiseEvent ChannelChanged(Me, System.EventArgs.Empty)
    End Sub

    Private Sub Export_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles OpenButton.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Only left clicks act: ApplyMuted receives the inverse of _isDragging before
            ' PlayPauseClicked is raised.
            ApplyMuted(Not _isDragging)
            RaiseEvent PlayPauseClicked(Me, e)
        End If
    End Sub


    Private Sub RepeatSelection_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles OpenButton.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' A right-button release toggles _expanded, redraws the button image and raises
            ' ZoomChanged with the mouse args.
            _expanded = Not _expanded
            UpdateRepeatImage()
            RaiseEvent ZoomChanged(Me, e)
        End If
    End Sub


    Private Sub ReverseSelection_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DeleteButton.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            RaiseEvent ListChanged(Me, e)
        End If
    End Sub


    ''' <summary>
    ''' _isDragging takes precedence: while it is set the same image is shown whatever _expanded
    ''' holds. NoteLabel's highlight follows _expanded in every case.
    ''' </summary>
    Private Sub UpdateRepeatImage()
        If InvokeRequired Then
            BeginInvoke(New NotifyCallback(Sub() UpdateRepeatImage()))
        Else
            If _isDragging = False Then
                If _expanded = True Then
                    OpenButton.Image = My.Resources.zzo
                Else
                    OpenButton.Image = My.Resources.zzn
                End If
            Else
                OpenButton.Image = My.Resources.zzk
            End If

            BrowserLauncher.Highlight(NoteLabel, _expanded)

        End If
    End Sub
    ''' <summary>
    ''' Exactly one of the three labels is highlighted: OffsetLabel for AB, HeightLabel for A, and
    ''' WidthLabel for every other mode.
    ''' </summary>
    Private Sub UpdateModeButtons()
        If InvokeRequired Then
            BeginInvoke(New NotifyCallback(Sub() UpdateModeButtons()))
        Else
            If _channelMode = calneRel.Replay.ReplayChannelMode.AB Then
                BrowserLauncher.Highlight(OffsetLabel, True)
                BrowserLauncher.Highlight(HeightLabel, False)
                BrowserLauncher.Highlight(WidthLabel, False)
            ElseIf _channelMode = calneRel.Replay.ReplayChannelMode.A Then
                BrowserLauncher.Highlight(OffsetLabel, False)
                BrowserLauncher.Highlight(HeightLabel, True)
                BrowserLauncher.Highlight(WidthLabel, False)
            Else
                BrowserLauncher.Highlight(OffsetLabel, False)
                BrowserLauncher.Highlight(HeightLabel, False)
                BrowserLauncher.Highlight(WidthLabel, True)
            End If
        End If
    End Sub

    Private Sub Switcher_MouseClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButton.MouseClick
        ' These two buttons set AutoPlay in opposite directions before raising their events.
        AutoPlay = True
        RaiseEvent PlaybackStopped(Me, e)
    End Sub

    Private Sub Mix_MouseClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveButton.MouseClick
        AutoPlay = False
        RaiseEvent MarkOutClicked(Me, e)
    End Sub

    Private Sub Framestep2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyButton.MouseClick
        Framestep(50000000)
    End Sub

    ''' <summary>
    ''' Raises MarkClicked with the given amount in Delay. The three step buttons pass 50000000,
    ''' 100000000 and 200000000, each double the one before.
    ''' </summary>
    Public Sub Framestep(ByVal a As Long)
        Dim args As New ReplayChannelEventArgs
        args.Delay = a
        RaiseEvent MarkClicked(Me, args)
    End Sub

    Private Sub Framestep3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpButton.MouseClick
        Framestep(100000000)
    End Sub

    Private Sub Framestep4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshButton.Click
        Framestep(200000000)
    End Sub


    ''' <summary>
    ''' Builds the button groups that the click handlers search and compare against, then stores the
    ''' host. Array order matters because AngleB_MouseClick uses a button's position in
    ''' _angleBButtons as the index it selects.
    ''' </summary>
    Private Sub AttachRecorder(ByVal a As ReplayRecorder)

        ButtonTheme.StyleButtons(Me)
        _speedButtons = New ActionButton() {StopButton, PlayButton, NextButton, PreviousButton, LimitLabel, OwnerLabel, AuthorLabel, VersionLabel}
        _angleAButtons = New ActionButton() {PasteButton, CutButton, RedoButton, UndoButton, TagLabel, MenuSeparator2, CaptionLabel, RowContextMenu}
        RefreshChannels()
        _angleBButtons = New ActionButton() {CancelButton, TertiaryButton, SecondaryButton, PrimaryButton, ScaleLabel, UnitLabel, ValueLabel, FooterLabel, DetailLabel, PriorityLabel, TargetLabel, SourceLabel, EncodingLabel, FormatLabel, LanguageLabel, RegionLabel, ScopeLabel, ThemeLabel, ModeLabel, LocationLabel}
        RefreshButtons()
        _eventButtons = New ActionButton() {MaximizeButton, ExitButton, MinimizeButton, PauseButton, CloseButton}

        ' UpdateSpeedButtons iterates _eventButtons, so it must run after that array is built;
        ' _host is assigned only at the very end.
        UpdateSpeedButtons()
        _host = a


    End Sub

    Private Sub AngleB_MouseClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrimaryButton.MouseClick, SecondaryButton.MouseClick, TertiaryButton.MouseClick, CancelButton.MouseClick, FooterLabel.MouseClick, ValueLabel.MouseClick, UnitLabel.MouseClick, ScaleLabel.MouseClick, LocationLabel.MouseClick, ModeLabel.MouseClick, ThemeLabel.MouseClick, ScopeLabel.MouseClick, RegionLabel.MouseClick, LanguageLabel.MouseClick, FormatLabel.MouseClick, EncodingLabel.MouseClick, SourceLabel.MouseClick, TargetLabel.MouseClick, PriorityLabel.MouseClick, DetailLabel.MouseClick


        ' Searches the group for the clicked control. On a match GoTo leaves the loop with i
        ' holding its position, e.g. CancelButton gives 0 and TertiaryButton 1. A sender not in
        ' the array falls through to Exit Sub.
        Dim i As Integer = 0
        For i = 0 To _angleBButtons.Length - 1
            If _angleBButtons(i) Is sender Then
                GoTo foundit
            End If
        Next

        Exit Sub
foundit:

        SelectIndex(i, True)


    End Sub
    Private Sub Framestep4_FramestepMinutes(sender As Object, e As EventArgs) Handles ExportButton.MouseClick
        RaiseEvent ItemRemoved(Me, e)
    End Sub
    ''' <summary>
    ''' True returns the Tag of every item in the list and False only those of the selected items,
    ''' in list order. An empty result is an empty array, never Nothing.
    ''' </summary>
    Friend Function GetEvents(ByVal getSelected As Boolean) As ChannelInfo()
        Dim ldownloadQueue As New List(Of ChannelInfo)

        If getSelected Then
            For Each everyitem As ListViewItem In ChannelList.Items
                ldownloadQueue.Add(DirectCast(everyitem.Tag, ChannelInfo))
            Next
        Else
            For Each selecteditem As ListViewItem In ChannelList.SelectedItems
                ldownloadQueue.Add(DirectCast(selecteditem.Tag, ChannelInfo))
            Next
        End If

        Return ldownloadQueue.ToArray

    End Function
    Private Sub SpeedButton_MouseClick(sender As Object, e As EventArgs) Handles CloseButton.MouseClick, MinimizeButton.MouseClick, MaximizeButton.MouseClick, PauseButton.MouseClick, ExitButton.MouseClick
        Dim xp As ReplayChannelEventArgs

        ' With Option Strict Off the sender and its Tag are converted implicitly. A Tag of 50
        ' gives a speed of 0.5, stored straight into _playbackSpeed without SpeedValue's upper
        ' clamp.
        Dim buttonpressed As ActionButton = sender

        xp = New ReplayChannelEventArgs
        xp.Scale = buttonpressed.Tag
        xp.Scale = xp.Scale / 100
        _playbackSpeed = xp.Scale


        UpdateSpeedButtons()

        RaiseEvent ClipCut(Me, xp)
    End Sub

    Private Sub lib_type_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SeekBar.MouseClick
        ' With auto play on, a click stops event playback and raises ExportClicked; otherwise it
        ' raises the same timeline export as the first context menu item.
        If _isAutoPlay Then
            EventsPlaying = False
            RaiseEvent ExportClicked(Me, e)
        Else
            RaiseTimelineExport(GetPlayMode(), _isLive, False, False)
        End If
    End Sub

    ''' <summary>
    ''' Returns True when no host is attached yet, otherwise the session's PlayEventsOutput setting.
    ''' </summary>
    Private Function GetPlayMode() As Boolean
        If _host IsNot Nothing Then
            Return _host.Session.PlayEventsOutput
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Clears EventsPlaying only when auto play is on; otherwise it does nothing.
    ''' </summary>
    Public Sub StopScroll()
        If InvokeRequired Then
            BeginInvoke(New NotifyCallback(Sub() StopScroll()))
        Else
            If _isAutoPlay = True Then
                EventsPlaying = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' The three menu exports differ only in the last two flags: neither set, display audio set, or
    ''' separate audio export set.
    ''' </summary>
    Private Sub AudioExportInterlacedVM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameMenuItem.Click
        RaiseTimelineExport(GetPlayMode(), _isLive, False, False)
    End Sub


    Private Sub exp_video_mute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenMenuItem.Click
        RaiseTimelineExport(GetPlayMode(), _isLive, True, False)
    End Sub


    Private Sub lib_audio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteMenuItem.Click
        RaiseTimelineExport(GetPlayMode(), _isLive, False, True)
    End Sub


    Private Sub Duck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProgressButton.MouseClick
        ' Toggles live mode and shows it on ProgressButton; later exports pass the new value as
        ' their mute flag.
        _isLive = Not _isLive
        SetButtonState(ProgressButton, _isLive)
        RaiseEvent PlayClicked(Me, e)
    End Sub

    ''' <summary>
    ''' Values above 1 are clamped to 1, e.g. 1.5 is stored as 1. There is no lower bound here, and
    ''' the buttons are refreshed only when the stored value changes.
    ''' </summary>
    Public Property SpeedValue() As Double
        Get
            Return _playbackSpeed
        End Get
        Set(ByVal Value As Double)
            If Value > 1 Then Value = 1

            If Value <> _playbackSpeed Then
                _playbackSpeed = Value

                UpdateSpeedButtons()
            End If
        End Set
    End Property

    Private Sub UpdateSpeedButtons()
        If InvokeRequired Then
            BeginInvoke(New NotifyCallback(Sub() UpdateSpeedButtons()))
        Else
            ' The slider holds the speed times 100 as an integer, e.g. 0.5 becomes 50. A speed
            ' button is lit only if its Tag equals that number, so speeds between button values
            ' light none.
            VolumeSlider.ClampedValue = CType(_playbackSpeed * 100, Integer)
            For Each itm As ActionButton In _eventButtons
                If itm.Tag = VolumeSlider.ClampedValue Then
                    SetButtonState(itm, True)
                Else
                    SetButtonState(itm, False)
                End If
            Next
        End If
    End Sub


    Private Sub Titlebutton_Previous_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VolumeSlider.Scroll
        ' The speed is the slider value divided by 100, floored at 0; ClipCut is raised before the
        ' buttons are redrawn.
        _playbackSpeed = VolumeSlider.ClampedValue / 100

        If _playbackSpeed < 0 Then _playbackSpeed = 0
        Dim db As New ReplayChannelEventArgs
        db.Scale = _playbackSpeed
        RaiseEvent ClipCut(Me, db)

        UpdateSpeedButtons()

    End Sub

    ''' <summary>
    ''' push and pull both send the first selected item with the current channel index, after moving
    ''' to the UI thread if needed; push raises ColumnResized and pull raises SortChanged.
    ''' </summary>
    Public Sub push()
        If InvokeRequired Then
            BeginInvoke(New NotifyCallback(Sub() SendSelected(False)))
        Else
            SendSelected(False)
        End If

    End Sub
    Public Sub pull()
        If InvokeRequired Then
            BeginInvoke(New NotifyCallback(Sub() SendSelected(True)))
        Else
            SendSelected(True)
        End If
    End Sub
    ''' <summary>
    ''' Nothing is raised when no item is selected, and only the first selected item is sent even
    ''' when several are selected.
    ''' </summary>
    Private Sub SendSelected(ByVal a As Boolean)
        If ChannelList.SelectedItems.Count > 0 Then


            Dim args As New ReplayChannelEventArgs
            args.Channels = (New ChannelInfo() {ChannelList.SelectedItems(0).Tag})
            args.Index = _channelIndex

            If a Then
                RaiseEvent SortChanged(Me, args)
            Else
                RaiseEvent ColumnResized(Me, args)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Nudges a clip's in point, out point or speed by one step in the event's direction, then has
    ''' the host refill its row.
    ''' </summary>
    Private Sub File_List_Adjust(ByVal sender As System.Object, ByVal e As ChannelChangeEventArgs) Handles ChannelList.ValueNudged

        If e.Clip IsNot Nothing Then
            ' The step is 5000000 ticks rounded to a whole number of frames. With a 400000-tick
            ' frame, 12.5 rounds to 12 frames, giving a step of 4800000.
            Dim stepSize As Long = CType(5000000 / _host.FrameDurationTicks, Long)


            stepSize = stepSize * _host.FrameDurationTicks


            ' An out point of Long.MaxValue is treated as unset and is first placed one step after
            ' the in point, so the checks below compare against a real value.
            If e.Clip.OutPoint = Long.MaxValue Then

                e.Clip.OutPoint = e.Clip.InPoint + stepSize

            End If

            Dim change As Long = 0


            ' Kind 1 moves the in point, but only while it stays before the out point; the preview
            ' then moves to the new point measured from the host's oldest segment.
            If e.Kind = 1 Then
                'IN
                If e.Direction > 0 Then
                    change = e.Clip.InPoint + stepSize
                ElseIf e.Direction < 0 Then
                    change = e.Clip.InPoint - stepSize
                End If

                'check change with end point
                If change < e.Clip.OutPoint Then
                    e.Clip.InPoint = change
                    RequestRefresh(e.Clip.InPoint - _host.OldestSegmentTicks)
                End If
            ElseIf e.Kind = 2 Then
                'OUT
                If e.Direction > 0 Then
                    change = e.Clip.OutPoint + stepSize
                ElseIf e.Direction < 0 Then
                    change = e.Clip.OutPoint - stepSize
                End If

                ' The out point must stay after the in point, otherwise the nudge is dropped.
                If change > e.Clip.InPoint Then
                    e.Clip.OutPoint = change
                    RequestRefresh(e.Clip.OutPoint - _host.OldestSegmentTicks)
                End If

            ElseIf e.Kind = 4 Then
                ' The change is five times e.Direction, added to e.Clip.SpeedPercent.
                change = e.Clip.SpeedPercent + (e.Direction * 5)

                ' SetSpeedPercent receives the raw sum, and ButtonPressed is then raised with no
                ' data.
                e.Clip.SetSpeedPercent(change)

                RaiseEvent ButtonPressed(Me, EventArgs.Empty)

            End If

            ' The row is refilled for every Kind value, including those that changed nothing.
            _host.FillListItem(e.Item, e.Clip)


        End If
    End Sub

    ''' <summary>
    ''' These buttons make up _speedButtons. A click whose Tag differs from slot 1 of _speedSteps
    ''' stores the Tag, refreshes the channels and raises CamerasSelected; clicking the current one
    ''' again does nothing.
    ''' </summary>
    Private Sub HButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreviousButton.MouseClick, NextButton.MouseClick, PlayButton.MouseClick, StopButton.MouseClick, LimitLabel.MouseClick, OwnerLabel.MouseClick, AuthorLabel.MouseClick, VersionLabel.MouseClick
        Dim button As ActionButton = sender
        If button.Tag <> _speedSteps(1) Then
            _speedSteps(1) = button.Tag
            RefreshChannels()
            RaiseEvent CamerasSelected(Me, e)
        End If
    End Sub

    ''' <summary>
    ''' Does the same for the _angleAButtons group, writing slot 0.
    ''' </summary>
    Private Sub HButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UndoButton.MouseClick, RedoButton.MouseClick, CutButton.MouseClick, PasteButton.MouseClick, RowContextMenu.MouseClick, CaptionLabel.MouseClick, MenuSeparator2.MouseClick, TagLabel.MouseClick
        Dim button As ActionButton = sender
        If button.Tag <> _speedSteps(0) Then
            _speedSteps(0) = button.Tag
            RefreshChannels()
            RaiseEvent CamerasSelected(Me, e)
        End If
    End Sub

    Private Sub HButton11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim sender1 As ToolStripMenuItem = sender
        ' The output number is the menu item's Tag, converted to Integer.
        SendToOutput(CType(sender1.Tag, Integer))

    End Sub
    ''' <summary>
    ''' Sends the selected items through ColumnState, with the current channel index and the output
    ''' number in Count; nothing is raised when nothing is selected.
    ''' </summary>
    Private Sub SendToOutput(ByVal outputTo As Integer)
        If InvokeRequired Then
            BeginInvoke(New NotifyCallback(Sub() SendToOutput(outputTo)))
        Else

            Dim args As New ReplayChannelEventArgs
            args.Channels = GetEvents(False)

            If args.Channels.Length > 0 Then
                args.Index = _channelIndex
                args.Count = outputTo
                RaiseEvent ColumnState(Me, args)
            End If

        End If


    End Sub


    ''' <summary>
    ''' Builds the same payload as SendToOutput but raises it as CameraSwapped.
    ''' </summary>
    Private Sub SendTo(ByVal outputTo As Integer)

        If InvokeRequired Then
            BeginInvoke(New NotifyCallback(Sub() SendTo(outputTo)))
        Else

            Dim args As New ReplayChannelEventArgs
            args.Channels = GetEvents(False)

            If args.Channels.Length > 0 Then
                args.Index = _channelIndex
                args.Count = outputTo
                RaiseEvent CameraSwapped(Me, args)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Replaces the stored set in _eventsB with the current selection, even when it is empty, and
    ''' raises ExportRequested with it only when the flag is True.
    ''' </summary>
    Public Sub StoreSelection(ByVal at As Boolean)
        If InvokeRequired Then
            BeginInvoke(New NotifyCallback(Sub() StoreSelection(at)))
        Else

            _eventsB = GetEvents(False)

            If at = True Then
                Dim args As New ReplayChannelEventArgs

                args.Channels = _eventsB

                RaiseEvent ExportRequested(Me, args)

            End If

        End If

    End Sub


    ''' <summary>
    ''' Pastes to the current channel index.
    ''' </summary>
    Public Sub PasteStored(ByVal signal As Boolean)
        PasteStoredTo(signal, _channelIndex)
    End Sub


    ''' <summary>
    ''' Does nothing unless a non-empty set is stored. Target is the last selected item when there
    ''' is one and stays unset otherwise; Count carries the input index.
    ''' </summary>
    Public Sub PasteStoredTo(ByVal signal As Boolean, ByVal inputIndex As Integer)

        If _eventsB IsNot Nothing Then
            If _eventsB.Length > 0 Then

                Dim args As New ReplayChannelEventArgs
                args.Channels = _eventsB
                args.IsAudible = signal
                Dim bbb As ChannelInfo() = GetEvents(False)
                If bbb IsNot Nothing Then
                    If bbb.Length > 0 Then
                        args.Target = bbb(bbb.Length - 1)
                    End If
                End If
                args.Count = inputIndex
                RaiseEvent ColumnName(Me, args)

            End If
        End If

    End Sub

    Private Sub SendTo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles HelpMenuItem.Click
        SendTo(_channelIndex)
    End Sub

    Private Sub Store_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExportMenuItem.Click
        StoreSelection(False)
    End Sub

    Private Sub StoreAndSet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExitMenuItem.Click
        StoreSelection(True)
    End Sub

    Private Sub Paste_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PrintMenuItem.Click, AboutMenuItem.Click
        ' AboutMenuItem pastes with the flag True and PrintMenuItem with False.
        If sender Is AboutMenuItem Then
            PasteStored(True)
        Else
            PasteStored(False)
        End If
    End Sub
    Private Sub PreviewOverwrite_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FileMenuItem.Click
        RaiseEvent ColumnClicked(Me, EventArgs.Empty)
    End Sub

    Private Sub Delete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PropertiesMenuItem.Click

        Dim params As New ReplayChannelEventArgs

        params.Channels = GetEvents(False)

        If params.Channels.Length > 0 Then
            ' Asks first, e.g. "Delete 3 selected events?" for three items, and raises
            ' ExportRequested only on Yes; with nothing selected no prompt appears.
            If MessageDialogs.ShowQuestion("Delete " & params.Channels.Length & " selected events?", vbQuestion + vbYesNo, Nothing) = MsgBoxResult.Yes Then
                RaiseEvent ExportRequested(Me, params)
            End If
        End If
    End Sub

    Private Sub Repeat_All_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScrollButton.MouseClick
        ' Toggles marking, shows the new state on ScrollButton, then raises CancelClicked.
        _isMarking = Not _isMarking
        SetButtonState(ScrollButton, _isMarking)

        RaiseEvent CancelClicked(Me, System.EventArgs.Empty)
    End Sub

    Private Sub BPM_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LogoPicture.MouseClick
        RaiseEvent ItemClicked(Me, e)

    End Sub


    ''' <summary>
    ''' Uses the last row of the list regardless of selection and raises ColumnNumber, the same
    ''' event as RaiseTimelineExport, with only that channel and IsVisible set. An empty list or a
    ''' row without a Tag raises nothing.
    ''' </summary>
    Public Sub SelectLast()
        If ChannelList.Items.Count > 0 Then
            Dim ff As ListViewItem = ChannelList.Items(ChannelList.Items.Count - 1)
            Dim it As ChannelInfo = DirectCast(ff.Tag, ChannelInfo)
            If it IsNot Nothing Then
                Dim params As New ReplayChannelEventArgs
                params.Channels = New ChannelInfo() {it}
                params.IsVisible = True
                RaiseEvent ColumnNumber(Me, params)
            End If
        End If
    End Sub

    Private Sub SelectLast_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ShuffleButton.MouseClick
        SelectLast()
    End Sub
End Class
