' Holds the state side of the replay control. Public properties and setters store a flag or value
' in a private field and, only when the value actually changes, push the new state onto buttons,
' the channel list or the preview area. Most visual helpers check InvokeRequired and re-post
' themselves with BeginInvoke, so callers on worker threads can set properties; the visible update
' then runs later on the UI thread. The _isBusy flag is raised while the list selection is changed
' in code, and SuspendSync and ResumeSync can set and clear it from outside. ApplyToolTips creates
' the tooltip component, and Disable tears it down along with the update timer and host reference.
Partial Friend Class ReplayControl
    Inherits System.Windows.Forms.UserControl

    Public Event ChannelChanged As ActionHandler7
    Public Event PlaybackStopped As ActionHandler8
    Public Event MarkOutClicked As ActionHandler9
    Public Event PlayPauseClicked As ActionHandler10
    Public Event PreviewBClicked As ActionHandler11
    Public Event MarkClicked As ActionHandler12
    Public Event ItemRemoved As ActionHandler13
    Public Event ExportRequested As ActionHandler14
    Public Event ColumnName As ActionHandler15
    Public Event ColumnState As ActionHandler16
    Public Event CameraSwapped As ActionHandler17
    Public Event ColumnNumber As ActionHandler18
    Public Event LoopToggled As ActionHandler19
    Public Event SpeedChanged As ActionHandler20
    Public Event SeekRequested As ActionHandler21
    Public Event ClipCut As ActionHandler22
    Public Event PositionChanged As ActionHandler23
    Public Event VolumeChanged As ActionHandler24
    Public Event RecordStarted As ActionHandler25
    Public Event RecordStopped As ActionHandler26
    Public Event ButtonPressed As SpeedState
    Public Event MarkPointAdded As ActionHandler28
    Public Event ExportClicked As ActionHandler29
    Public Event PlayClicked As ActionHandler30
    Public Event ArrowClicked As ActionHandler31
    Public Event CancelClicked As ActionHandler32
    Public Event ZoomChanged As ActionHandler33
    Public Event FocusChanged As ActionHandler34
    Public Event DragStarted As ActionHandler35
    Public Event DragEnded As ActionHandler36
    Public Event EnableChanged As ActionHandler37
    Public Event ListChanged As ActionHandler38
    Public Event SortChanged As ActionHandler39
    Public Event ColumnResized As ActionHandler40
    Public Event ColumnClicked As ActionHandler41
    Public Event ScrollChanged As ActionHandler42
    Public Event ReplayLoaded As ActionHandler43
    Public Event ReplayClosed As ActionHandler44

    ''' <summary>
    ''' Lays out one list button per name from left to right, starting at a scaled x of 4. It also
    ''' rebuilds the Copy-to and Move-to menus with one matching item per name. _angleBButtons must
    ''' hold at least strNames.Length buttons, or indexing throws. For example, names {"Goals", ""}
    ''' give buttons and menu items labelled "1 Goals" and "2".
    ''' </summary>
    Public Sub BuildButtonMenus(ByVal strNames() As String)

        Dim lngX As Integer = ListViewStyler.Scale(4)

        Me.CopyToListMenu.DropDownItems.Clear()
        Me.MoveToListMenu.DropDownItems.Clear()

        Dim lngR As Integer
        For lngR = 0 To strNames.Length - 1

            ' The Integer is converted implicitly to a String, so the zero-based index 0 becomes
            ' the one-based label "1".
            Dim strText As String = lngR + 1
            If Not String.IsNullOrEmpty(strNames(lngR)) Then strText += " " + strNames(lngR)
            _angleBButtons(lngR).Text = strText

            ' Width is the measured text plus 4 pixels, but never below a scaled 37. This keeps
            ' short labels such as "2" at a uniform minimum size.
            Dim intWidth As Integer = Math.Max(TextRenderer.MeasureText(strText, Me._angleBButtons(lngR).Font).Width + 4, ListViewStyler.Scale(37))

            Me._angleBButtons(lngR).Width = intWidth
            Me._angleBButtons(lngR).Left = lngX
            ' The running x adds each width, so every button starts where the previous one ends.
            lngX += intWidth

            Dim itmX As ToolStripItem
            itmX = CopyToListMenu.DropDownItems.Add(strText)
            ' The zero-based list index is stored in Tag, so a menu click can be mapped back to
            ' its list without parsing the label text.
            itmX.Tag = lngR
            itmX = MoveToListMenu.DropDownItems.Add(strText)
            itmX.Tag = lngR
        Next
    End Sub

    ''' <summary>
    ''' Both methods write the same flag that SelectItems and SelectAll set and reset. There is no
    ''' nesting count, so one ResumeSync, or the end of any selection call, clears it.
    ''' </summary>
    Public Sub SuspendSync()
        _isBusy = True
    End Sub
    Public Sub ResumeSync()
        _isBusy = False
    End Sub

    ''' <summary>
    ''' Stops the update timer if one exists, disposes the tooltips and drops the host reference.
    ''' ApplyToolTips can recreate the tooltips afterwards.
    ''' </summary>
    Public Sub Disable()
        If UpdateTimer IsNot Nothing Then UpdateTimer.Enabled = False
        DisposeToolTips()
        _host = Nothing
    End Sub

#Region " ToolTip "

    ''' <summary>
    ''' Setting the field to Nothing after Dispose lets this run repeatedly without disposing the
    ''' same component twice.
    ''' </summary>
    Private Sub DisposeToolTips()
        If _toolTip IsNot Nothing Then
            _toolTip.Dispose()
            _toolTip = Nothing
        End If
    End Sub
    Public Sub ApplyToolTips()
        ' Any earlier tooltip component is disposed first, so calling ApplyToolTips more than once
        ' replaces the component instead of adding another.
        DisposeToolTips()

        _toolTip = MessageDialogs.CreateToolTip()

        _toolTip.SetToolTip(SortButton, "Begin recording Cameras configured for Instant Replay")
        _toolTip.SetToolTip(ViewButton, "Open Instant Replay configuration window")
        _toolTip.SetToolTip(ShuffleButton, "Auto Play last Replay Event")
        _toolTip.SetToolTip(CopyButton, "Mark last 5 seconds as a new Replay Event")
        _toolTip.SetToolTip(HelpButton, "Mark last 10 seconds as a new Replay Event")


        _toolTip.SetToolTip(CancelButton, "Show Events in List 1")
        _toolTip.SetToolTip(TertiaryButton, "Show Events in List 2")
        _toolTip.SetToolTip(SecondaryButton, "Show Events in List 3")
        _toolTip.SetToolTip(PrimaryButton, "Show Events in List 4")

        _toolTip.SetToolTip(ScrollButton, "Loop playback of Events")
        _toolTip.SetToolTip(ProgressButton, "Play music when playing Events")

        _toolTip.SetToolTip(StopButton, "Set Replay B to Camera 1")
        _toolTip.SetToolTip(PlayButton, "Set Replay B to Camera 2")
        _toolTip.SetToolTip(NextButton, "Set Replay B to Camera 3")
        _toolTip.SetToolTip(PreviousButton, "Set Replay B to Camera 4")

        _toolTip.SetToolTip(PasteButton, "Set Replay A to Camera 1")
        _toolTip.SetToolTip(CutButton, "Set Replay A to Camera 2")
        _toolTip.SetToolTip(RedoButton, "Set Replay A to Camera 3")
        _toolTip.SetToolTip(UndoButton, "Set Replay A to Camera 4")

        _toolTip.SetToolTip(ExportButton, "Export Selected Events as separate Video Files")
        _toolTip.SetToolTip(SeekBar, "Play Selected Events or click the arrow for more options")
        _toolTip.SetToolTip(SearchButton, "Toggle what time is used for Mark Points, ON = Now, OFF = Position Bar")
        _toolTip.SetToolTip(FilterButton, "Put Replay B into Preview")
        _toolTip.SetToolTip(LogoPicture, "Put Replay A into Preview")
        _toolTip.SetToolTip(RefreshButton, "Mark last 20 seconds as new Replay Event")
        _toolTip.SetToolTip(DeleteButton, "Create a new Event from this point onward. Right click to Cancel.")
        _toolTip.SetToolTip(MoveButton, "Complete an Event started with Mark In")
        _toolTip.SetToolTip(OpenButton, "Play/Pause. Right click to change Direction")
        _toolTip.SetToolTip(NoteLabel, "Toggle Reverse Playback")
        _toolTip.SetToolTip(ResizeButton, "Swap Cameras between Replay A and Replay B")
        _toolTip.SetToolTip(HintLabel2, "Jump to most recently recorded frame")

    End Sub

    ''' <summary>
    ''' Requires ApplyToolTips to have run and Disable not to have run since, because _toolTip is
    ''' Nothing otherwise.
    ''' </summary>
    Public Function GetToolTipFor(ByVal ctl As System.Windows.Forms.Control) As String
        Return _toolTip.GetToolTip(ctl)
    End Function

#End Region ' ------------------------------------------------------------------------------------------------

#Region " simple property wrappers "

    ''' <summary>
    ''' The value lives in _isMarking. ScrollButton is restyled only on a real change, so assigning
    ''' the same value again does nothing.
    ''' </summary>
    Public Property LoopChecked() As Boolean
        Get
            Return _isMarking
        End Get
        Set(ByVal value As Boolean)
            If value <> _isMarking Then
                _isMarking = value
                SetButtonState(ScrollButton, _isMarking)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored in _maxEvents; a change re-runs the column and button layout.
    ''' </summary>
    Public Property CameraCount() As Integer
        Get
            Return _maxEvents
        End Get
        Set(ByVal value As Integer)
            If value <> _maxEvents Then
                _maxEvents = value
                UpdateColumnLayout()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Shows the first _maxEvents entries of _angleAButtons and _speedButtons and hides the rest.
    ''' _speedButtons must be at least as long as _angleAButtons.
    ''' </summary>
    Private Sub UpdateColumnLayout()
        If InvokeRequired Then
            BeginInvoke(New NotifyCallback(Sub() UpdateColumnLayout()))
        Else
            MainPanel.Visible = True

            Dim lngX As Integer
            For lngX = 0 To _angleAButtons.Length - 1
                If lngX < _maxEvents Then
                    Me._angleAButtons(lngX).Visible = True
                    Me._speedButtons(lngX).Visible = True
                Else
                    Me._angleAButtons(lngX).Visible = False
                    Me._speedButtons(lngX).Visible = False
                End If
            Next

            Dim lngC As Integer
            ' Columns 5 to 12 are the eight per-camera columns. With _maxEvents = 3, columns 5, 6
            ' and 7 get a scaled width of 150, and columns 8 to 12 get width 0, which hides them.
            For lngC = 5 To 12
                If lngC - 5 < _maxEvents Then
                    ChannelList.Columns(lngC).Width = ListViewStyler.Scale(150)
                Else
                    ChannelList.Columns(lngC).Width = 0
                End If
            Next

            ChannelList.UpdateColumns()
        End If
    End Sub

    ''' <summary>
    ''' Stored in _expanded; a change triggers UpdateLayout.
    ''' </summary>
    Public Property IsLocked() As Boolean
        Get
            Return _expanded
        End Get
        Set(ByVal value As Boolean)
            If _expanded <> value Then
                _expanded = value
                UpdateLayout()
            End If
        End Set
    End Property

    ''' <summary>
    ''' On a change, the mode is applied first and the channel highlights are refreshed afterwards.
    ''' </summary>
    Public Property ChannelMode() As calneRel.Replay.ReplayChannelMode
        Get
            Return _channelMode
        End Get
        Set(ByVal value As calneRel.Replay.ReplayChannelMode)
            If _channelMode <> value Then
                _channelMode = value
                ApplyChannelMode()
                RefreshChannels()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored in _dropDownOpen and shown as the active state of HelpLinkButton.
    ''' </summary>
    Public Property PreviewEnabled() As Boolean
        Get
            Return _dropDownOpen
        End Get
        Set(ByVal value As Boolean)
            If value <> _dropDownOpen Then
                _dropDownOpen = value
                SetButtonState(HelpLinkButton, value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored in _isLive and shown as the active state of ProgressButton.
    ''' </summary>
    Public Property MusicEnabled() As Boolean
        Get
            Return _isLive
        End Get
        Set(ByVal value As Boolean)
            If value <> _isLive Then
                _isLive = value
                SetButtonState(ProgressButton, value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored in _isUpdating; ApplyMusic reflects it as the check state of DeleteButton.
    ''' </summary>
    Public Property AutoPlay() As Boolean
        Get
            Return _isUpdating
        End Get
        Set(ByVal value As Boolean)
            If value <> _isUpdating Then
                _isUpdating = value
                ApplyMusic()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored in _isAutoPlay; ApplyPreview switches the preview controls between their playing and
    ''' idle looks.
    ''' </summary>
    Public Property EventsPlaying() As Boolean
        Get
            Return _isAutoPlay
        End Get
        Set(ByVal value As Boolean)
            If value <> _isAutoPlay Then
                _isAutoPlay = value
                ApplyPreview()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored in _isInitialized; ApplyReverse reflects it as the check state of SearchButton.
    ''' </summary>
    Public Property IsMuted() As Boolean
        Get
            Return _isInitialized
        End Get
        Set(ByVal value As Boolean)
            If _isInitialized <> value Then
                _isInitialized = value
                ApplyReverse()
            End If
        End Set
    End Property

#End Region ' ------------------------------------------------------------------------------------------------

#Region " selected list index "

    Public ReadOnly Property SelectedChannelIndex() As Integer
        Get
            Return _channelIndex
        End Get
    End Property
    ''' <summary>
    ''' Acts only when the index changes. It then re-highlights the list buttons and raises
    ''' CloseRequested only if blnRaiseEvent is True, so callers can sync the index in code without
    ''' notifying listeners. The index is not range-checked; a value outside the button array leaves
    ''' no button highlighted.
    ''' </summary>
    Public Sub SelectIndex(ByVal intValue As Integer, ByVal blnRaiseEvent As Boolean)
        If _channelIndex <> intValue Then
            _channelIndex = intValue
            RefreshButtons()
            If blnRaiseEvent Then RaiseEvent CloseRequested(Me, EventArgs.Empty)
        End If
    End Sub

#End Region ' ------------------------------------------------------------------------------------------------

#Region " complex property wrappers "

    Public Property IsOutput() As Boolean
        Get
            Return _isSeeking
        End Get
        Set(ByVal value As Boolean)
            If value <> _isSeeking Then
                _isSeeking = value
                ApplyOutput()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Unlike the other setters, the field is written inside ApplyMuted, which sets _isDragging and
    ''' then re-runs UpdateLayout.
    ''' </summary>
    Public Property IsLocked2() As Boolean
        Get
            Return _isDragging
        End Get
        Set(ByVal value As Boolean)
            If value <> _isDragging Then ApplyMuted(value)
        End Set
    End Property

    Private Sub ApplyMuted(ByVal blnValue As Boolean)
        _isDragging = blnValue
        UpdateLayout()
    End Sub

    Private Sub ApplyOutput()
        If InvokeRequired Then
            BeginInvoke(New NotifyCallback(Sub() ApplyOutput()))
        Else
            ' Mirrors _isSeeking as the check state of SortButton.
            BrowserLauncher.SetCheckState(SortButton, _isSeeking, False)
        End If
    End Sub

#End Region ' ------------------------------------------------------------------------------------------------

#Region " selection "

    ''' <summary>
    ''' A Nothing array is ignored, and an empty array only clears the current selection. A row is
    ''' selected when its tagged ChannelInfo is one of the given items or is the Parent of one, so
    ''' passing a child selects its parent row. Items in the array must not be Nothing, because
    ''' Parent is read on each one.
    ''' </summary>
    Public Sub SelectItems(ByVal items() As ChannelInfo)
        If InvokeRequired Then
            BeginInvoke(New NotifyCallback(Sub() SelectItems(items)))
        ElseIf items IsNot Nothing Then
            ' The flag stays up while rows are selected in code. Finally clears it even if the
            ' selection throws.
            _isBusy = True
            Try
                ChannelList.SelectedItems.Clear()
                If items.Length > 0 Then
                    For Each itmX As ListViewItem In ChannelList.Items
                        Dim chnTag As ChannelInfo = CType(itmX.Tag, ChannelInfo)
                        For Each chnX As ChannelInfo In items
                            If ReferenceEquals(chnX, chnTag) Or ReferenceEquals(chnX.Parent, chnTag) Then
                                itmX.Selected = True
                                itmX.EnsureVisible()
                                If items.Length = 1 Then Exit For
                            End If
                        Next
                    Next
                End If
                ' The requested array is kept as given, even when it is empty or matched no rows.
                _eventsA = items
            Finally
                _isBusy = False
            End Try
        End If
    End Sub

    Public Sub SelectItem(ByVal item As ChannelInfo)
        If item IsNot Nothing Then
            ' Wraps the single item in a one-element array. A Nothing item is ignored rather than
            ' clearing the selection.
            Me.SelectItems(New ChannelInfo() {item})
        End If
    End Sub

    Public Sub SelectAll()
        If InvokeRequired Then
            BeginInvoke(New NotifyCallback(Sub() SelectAll()))
        Else
            Try
                ChannelList.SelectedItems.Clear()
                ChannelList.BeginUpdate()
                ' The flag is cleared just before the last row is selected. As a result, every
                ' earlier selection change happens with _isBusy True, and only the final one
                ' happens with it False.
                _isBusy = True
                Dim lngX As Integer
                For lngX = 0 To ChannelList.Items.Count - 1
                    If lngX = ChannelList.Items.Count - 1 Then _isBusy = False
                    Dim itmX As ListViewItem = ChannelList.Items(lngX)
                    itmX.Selected = True
                    itmX.EnsureVisible()
                Next
                ChannelList.EndUpdate()
            Finally
                _isBusy = False
            End Try
        End If
    End Sub

#End Region ' ------------------------------------------------------------------------------------------------

#Region " button states "

    ''' <summary>
    ''' Highlights only the list button whose position equals _channelIndex and un-highlights all
    ''' the others with the same Accent theme.
    ''' </summary>
    Private Sub RefreshButtons()
        If InvokeRequired Then
            BeginInvoke(New NotifyCallback(Sub() RefreshButtons()))
        Else
            Dim lngX As Integer
            For lngX = 0 To _angleBButtons.Length - 1
                If lngX = _channelIndex Then
                    BrowserLauncher.SetHighlight(_angleBButtons(lngX), True, ButtonTheme.Accent)
                Else
                    BrowserLauncher.SetHighlight(_angleBButtons(lngX), False, ButtonTheme.Accent)
                End If
            Next
        End If
    End Sub

    Private Sub ApplyMusic()
        If InvokeRequired Then
            BeginInvoke(New NotifyCallback(Sub() ApplyMusic()))
        Else
            BrowserLauncher.SetCheckState(DeleteButton, _isUpdating, False)
        End If
    End Sub

    Private Sub ApplyReverse()
        If InvokeRequired Then
            BeginInvoke(New NotifyCallback(Sub() ApplyReverse()))
        Else
            BrowserLauncher.SetCheckState(SearchButton, _isInitialized, False)
        End If
    End Sub

    Private Sub ApplyPreview()
        If InvokeRequired Then
            BeginInvoke(New NotifyCallback(Sub() ApplyPreview()))
        Else
            BrowserLauncher.SetShowCheck(SeekBar, _isAutoPlay)
            ' While events are playing, the SeekBar shows its check, the zoom slider is locked,
            ' the thumbnail view turns dark green, and both labels are enabled. The idle branch
            ' reverses each of these changes and restores the parent's back color.
            If _isAutoPlay Then
                ZoomSlider.Enabled = False
                ThumbnailView.BackColor = Color.DarkGreen
                SubtitleLabel.Enabled = True
                TitleLabel.Enabled = True

            Else
                ZoomSlider.Enabled = True
                ThumbnailView.BackColor = ThumbnailView.Parent.BackColor
                SubtitleLabel.Enabled = False
                TitleLabel.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' All active-state changes to single buttons go through here, so they run on the UI thread
    ''' even when a property setter is called from another thread.
    ''' </summary>
    Private Sub SetButtonState(ByVal btnX As ActionButton, ByVal blnState As Boolean)
        If InvokeRequired Then
            BeginInvoke(New NotifyCallback(Sub() SetButtonState(btnX, blnState)))
        Else
            BrowserLauncher.SetActiveState(btnX, blnState)
        End If
    End Sub

#End Region ' ------------------------------------------------------------------------------------------------

#Region " OutputSignalA "

    ''' <summary>
    ''' This is the default indexed property. Index 0 drives the _angleAButtons highlight and index
    ''' 1 drives the _speedButtons highlight. For example, setting ctl(1) = 3 marks active the speed
    ''' button whose Tag is 3. The channels are refreshed only on a change.
    ''' </summary>
    Default Public Property OutputCamera(ByVal index As Integer) As Integer
        Get
            Return Me._speedSteps(index)
        End Get
        Set(ByVal value As Integer)
            If value <> _speedSteps(index) Then
                _speedSteps(index) = value
                RefreshChannels()
            End If
        End Set
    End Property

    Private Sub RefreshChannels()
        If InvokeRequired Then
            BeginInvoke(New NotifyCallback(Sub() RefreshChannels()))
        Else
            ' The list's selected camera follows whichever output GetActiveOutputIndex picks. The
            ' button highlights below always use indexes 0 and 1 directly.
            ChannelList.SelectedCamera = _speedSteps(GetActiveOutputIndex())
            For Each btnX As ActionButton In Me._speedButtons
                ' Tag is compared with = to the Integer camera value, so exactly the button tagged
                ' with that camera becomes active and all others inactive.
                If btnX.Tag = _speedSteps(1) Then
                    BrowserLauncher.SetActiveState(btnX, True)
                Else
                    BrowserLauncher.SetActiveState(btnX, False)
                End If
            Next
            For Each btnX As ActionButton In Me._angleAButtons
                If btnX.Tag = _speedSteps(0) Then
                    BrowserLauncher.SetActiveState(btnX, True)
                Else
                    BrowserLauncher.SetActiveState(btnX, False)
                End If
            Next
        End If
    End Sub

#End Region ' --------------------------------------------------------------------------------------

#Region " ListName "

    ''' <summary>
    ''' index is the zero-based camera number, and its column sits at index + 5. For example, index
    ''' 2 with "Wide" sets column 7 to "3 Wide", while an empty name leaves just "3". The header
    ''' text is assigned only when it differs from the current text.
    ''' </summary>
    Public Sub SetColumnTitle(ByVal index As Integer, ByVal value As String)

        If InvokeRequired Then
            BeginInvoke(New NotifyCallback(Sub() SetColumnTitle(index, value)))
        Else
            If Not String.IsNullOrEmpty(value) Then
                value = (index + 1) & " " & value
            Else
                value = index + 1
            End If
            If ChannelList.Columns(index + 5).Text <> value Then ChannelList.Columns(index + 5).Text = value
        End If
    End Sub

#End Region ' ------------------------------------------------------------------------------------------------

    ''' <summary>
    ''' Only stores the clip timing, the current event and the search text in fields, with no redraw
    ''' and no thread marshalling. It also always sets _isPaused to True, whatever the arguments
    ''' are.
    ''' </summary>
    Public Sub SetClipInfo(ByVal startTicks As Long, ByVal endTicks As Long, ByVal scrollAmount As Single, ByVal positionTicks As Long, ByVal currentEvent As ChannelInfo, ByVal lastTicks As Long, ByVal currentSearch As String, ByVal eventName As String)
        _replayStartTicks = startTicks
        _replayEndTicks = endTicks
        _scrollAmount = scrollAmount
        _positionTicks = positionTicks
        _currentEvent = currentEvent
        _selectedEventName = eventName
        _lastTicks = lastTicks
        _currentSearch = currentSearch
        _isPaused = True
    End Sub

End Class
