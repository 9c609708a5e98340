' Provides a settings panel for a replay recording session: it fills the controls from a
' RecordingSession, or from defaults when there is none, and writes the edited values back into
' it. ReloadSession is the hub. LoadSession, folder browsing and folder dropdown changes all reset
' or set _session and then call it to repopulate every control and to work out whether the video
' format is locked. ApplySettings and ApplyCameras go the other way, copying control values into
' _session, and ApplySettings creates a session when none exists. The _updatingFolder flag stops
' the folder dropdown handler from reloading again while a reload is already changing the folder
' text.
Imports System.IO
Imports calneRel
Imports calneRel.Replay

Friend Class ReplayConfigControl

    ''' <summary>
    ''' Null until a session is loaded, read from an existing settings file, or created by
    ''' ApplySettings.
    ''' </summary>
    Private _session As RecordingSession
    ''' <summary>
    ''' Index-aligned with _cameraLabels, so slot i is camera i+1 and maps to session channel i.
    ''' </summary>
    Private _cameraComboBoxes As ComboBox()
    Private _cameraLabels As Label()
    ''' <summary>
    ''' Set by ReloadSession. When true, the size and frame-rate combos are disabled and
    ''' ApplySettings leaves the session's frame size, rate, field order and file format as they
    ''' are.
    ''' </summary>
    Private _formatLocked As Boolean
    ''' <summary>
    ''' Lowercased folder from the most recent ReloadSession, compared against the dropdown text to
    ''' skip reloading the same folder.
    ''' </summary>
    Private _lastFolder As String
    ''' <summary>
    ''' Re-entrancy guard raised while code itself changes the folder text, so
    ''' SessionFolderComboBox_SelectedIndexChanged ignores those changes.
    ''' </summary>
    Private _updatingFolder As Boolean
    ''' <summary>
    ''' When set, Delete All invokes it with no arguments instead of clearing the session directly.
    ''' </summary>
    Friend _deleteCallback As [Delegate]

    Public Sub New()
        InitializeComponent()
        _cameraComboBoxes = New ComboBox() {Camera1ComboBox, Camera2ComboBox, Camera3ComboBox, Camera4ComboBox, Camera5ComboBox, Camera6ComboBox, Camera7ComboBox, Camera8ComboBox}
        _cameraLabels = New Label() {Camera1Label, Camera2Label, Camera3Label, Camera4Label, Camera5Label, Camera6Label, Camera7Label, Camera8Label}
    End Sub

    Public ReadOnly Property Session As RecordingSession
        Get
            Return _session
        End Get
    End Property

    ''' <summary>
    ''' Because the folder controls are disabled here, ReloadSession's unlock rule (which needs
    ''' BrowseButton enabled) never applies, so a session passed in always keeps its format locked.
    ''' lockCameras additionally freezes camera choice, bitrate and Delete All, and the master audio
    ''' combo follows the bitrate combo's enabled state in ReloadSession.
    ''' </summary>
    Public Sub LoadSession(replaySession As RecordingSession, lockCameras As Boolean)
        _session = replaySession
        SessionFolderComboBox.Text = Path.GetDirectoryName(_session.SettingsFile)
        BrowseButton.Enabled = False
        SessionFolderComboBox.Enabled = False
        If lockCameras Then
            For Each cameraComboBox As ComboBox In _cameraComboBoxes
                cameraComboBox.Enabled = False
            Next
            BitrateComboBox.Enabled = False
            DeleteAllButton.Enabled = False
        End If
        ReloadSession()
    End Sub

    ''' <summary>
    ''' Duplicates are already replaced by empty sources in GetCameraSlots, so each distinct device
    ''' is applied only once.
    ''' </summary>
    Public Sub ApplyCameras()
        For Each source As CameraSource In GetCameraSlots()
            source.ApplyTo(_session)
        Next
    End Sub

    Public Sub ApplySettings()
        ' With no loaded session, a new one is created from the settings path of the folder
        ' currently shown.
        If _session Is Nothing Then _session = New RecordingSession(RecordingSession.GetSettingsPath(SessionFolderComboBox.Text), True)
        Dim masterChannels As ReplayMasterAudioChannels
        Dim audioSource As ReplayAudioSource
        Dim fileFormat As ReplayFileFormat
        Dim order As calneRel.FieldOrder
        Dim formatItem As VideoFormatItem
        Dim frameSize As System.Drawing.Size
        ' If ValidateFormat throws, none of the format assignments below have run, so the session
        ' format stays unchanged.
        If Not _formatLocked Then
            frameSize = AppHost.Current.ParseSize(CStr(SizeComboBox.SelectedItem))
            formatItem = CType(FrameRateComboBox.SelectedItem, VideoFormatItem)
            order = VideoFormatDefaults.GetFieldOrder(frameSize, False)
            ' Progressive replaces the size-based field order whenever the chosen rate item is not
            ' interlaced.
            If Not formatItem.Interlaced Then order = calneRel.FieldOrder.Progressive
            fileFormat = ReplayFileFormat.VMXAVI
            ReplayRecorder.ValidateFormat(frameSize, formatItem.FrameRate, order, ReplayFileFormat.VMXAVI)
            _session.Format.FrameSize = AppHost.Current.ParseSize(CStr(SizeComboBox.SelectedItem))
            _session.Format.FrameRate = formatItem.FrameRate
            If Not formatItem.Interlaced Then
                _session.Format.FieldOrder = order
            Else
                _session.Format.FieldOrder = order
            End If
            _session.Format.FileFormat = fileFormat
        End If
        _session.Format.Bitrate = GetBitrate()
        ' The current enum value is passed in as the type/default for the lookup, and the result
        ' is cast back to the enum.
        audioSource = CType(BrowserLauncher.GetSelectedEnum(AudioSourceComboBox, audioSource), ReplayAudioSource)
        _session.AudioSource = audioSource
        masterChannels = CType(BrowserLauncher.GetSelectedEnum(MasterAudioChannelsComboBox, masterChannels), ReplayMasterAudioChannels)
        _session.MasterAudioChannels = masterChannels
        _session.InTransition = CStr(InTransitionComboBox.SelectedItem)
        _session.OutTransition = CStr(OutTransitionComboBox.SelectedItem)
        _session.EventTransition = CStr(EventTransitionComboBox.SelectedItem)
        _session.DeleteSegments = DeleteSegmentsCheckBox.Checked
        ' Passing a property ByRef in VB copies the result back, so non-numeric text stores 0.
        ' ReloadSession treats 0 as unset and shows 500 instead.
        Integer.TryParse(EventDurationComboBox.Text, _session.EventDuration)
        Integer.TryParse(InDurationComboBox.Text, _session.InDuration)
        Integer.TryParse(OutDurationComboBox.Text, _session.OutDuration)
        _session.MatchReplaySpeed = MatchReplaySpeedCheckBox.Checked
        Dim source As CameraSource
        ' Only ChannelCount-1 camera slots exist. For example, ChannelCount 9 covers combo indices
        ' 0 to 7, matching the visibility rule in LoadCameras. Empty selections leave the
        ' channel's source unchanged.
        For index As Integer = 0 To _session.ChannelCount - 2
            source = CType(_cameraComboBoxes(index).SelectedItem, CameraSource)
            If source IsNot Nothing Then
                _session(index).SourceName = source.Name
                _session(index).SourceId = source.Id
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reverses FillBitrates: a numeric item is returned as is, while quality labels map HQ to 100,
    ''' SQ to 50 and LQ to 25. No selection, or an unrecognised label, gives 100.
    ''' </summary>
    Private Function GetBitrate() As Integer
        Dim selected As Object = BitrateComboBox.SelectedItem
        If selected IsNot Nothing Then
            Dim value As Integer = 0
            If Integer.TryParse(CStr(selected), value) Then Return value
            Dim quality As String = selected.ToString()
            If quality = "HQ" Then Return 100
            If quality = "SQ" Then Return 50
            If quality = "LQ" Then Return 25
        End If
        Return 100
    End Function

    ''' <summary>
    ''' Validation runs before any state changes, so a rejected folder only reaches the logger and
    ''' the current session stays loaded.
    ''' </summary>
    Private Sub BrowseButton_Click(sender As Object, e As EventArgs) Handles BrowseButton.Click
        Try
            Using picker As New ReplayFolderPicker()
                ' Starts the picker at the parent of the current session folder, but only when
                ' that folder exists.
                If Directory.Exists(SessionFolderComboBox.Text) Then picker.SelectedPath = Path.GetDirectoryName(SessionFolderComboBox.Text)
                If picker.Prompt() = DialogResult.OK Then
                    ReplayRecorder.ValidateSessionFolder(picker.SelectedPath)
                    Try
                        _updatingFolder = True
                        SessionFolderComboBox.Text = picker.SelectedPath
                        ' Clearing _session makes ReloadSession read the settings file in the new
                        ' folder, if there is one, instead of reusing the old session.
                        _session = Nothing
                        ReloadSession()
                    Finally
                        _updatingFolder = False
                    End Try
                End If
            End Using
        Catch ex As Exception
            Logger.Show(ex, "Replay_Browse")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the time estimate from the current size, rate and bitrate combos. The combo change
    ''' handler calls it on every selection change.
    ''' </summary>
    Private Sub UpdateRecordingTime()
        RecordingTimeLabel.Text = ""
        Dim formatItem As VideoFormatItem = CType(FrameRateComboBox.SelectedItem, VideoFormatItem)
        If formatItem IsNot Nothing Then
            Dim cameraCount As Integer
            Dim fileFormat As ReplayFileFormat
            Dim bitrate As Integer = GetBitrate()
            ' Guards against a numeric "0" item, so the estimate is never computed at zero
            ' bitrate.
            If bitrate = 0 Then bitrate = 100
            ' The estimate always assumes four cameras, whatever the session's channel count.
            cameraCount = 4
            Dim frameSize As New System.Drawing.Size(1920, 1080)
            frameSize = AppHost.Current.ParseSize(CStr(SizeComboBox.SelectedItem))
            fileFormat = ReplayFileFormat.VMXAVI
            ' MPEG is used only when the loaded session is already MPEG. New sessions always
            ' estimate as VMXAVI.
            If _session IsNot Nothing AndAlso _session.Format.FileFormat = ReplayFileFormat.MPEG Then fileFormat = ReplayFileFormat.MPEG
            ' Produces text such as "<value> recording time available for 4 cameras @ 100 Mbps",
            ' with the value taken from ReplayRecorder.BuildFileName.
            RecordingTimeLabel.Text = ReplayRecorder.BuildFileName(SessionFolderComboBox.Text, fileFormat, frameSize, formatItem.FrameRate, bitrate, cameraCount) & " recording time available for " & CStr(cameraCount) & " cameras @ " & CStr(bitrate) & " Mbps"
        End If
    End Sub

    Private Sub UpdateDiskSpace()
        DiskSpaceUsedLabel.Text = ReplayRecorder.GetFolderSize(SessionFolderComboBox.Text) & " disk space used by this session"
    End Sub

    ''' <summary>
    ''' Fills every control in a fixed order. Defaults are set first, session values overwrite them,
    ''' the combos are filled, and then the derived labels, camera enablement and recent-folder list
    ''' are refreshed. FilterFrameRates runs after the rate combo is filled, so unsupported rates
    ''' are dropped from whatever FillComboBox added.
    ''' </summary>
    Friend Sub ReloadSession()
        Dim deleteSegments As Boolean
        Dim eventDuration As Integer
        Dim eventTransition As String
        Dim matchSpeed As Boolean
        Dim fileFormat As ReplayFileFormat
        Dim frameRate, inDuration As Integer
        Dim interlaced As Boolean
        Dim inTransition As String
        Dim bitrate As Integer
        Dim masterChannels As ReplayMasterAudioChannels
        Dim outDuration As Integer
        Dim outTransition As String
        Dim audioSource As ReplayAudioSource
        ' Lowercased so that the recent-folder list and _lastFolder compare folders without regard
        ' to case.
        Dim folder As String = SessionFolderComboBox.Text.ToLower()
        _formatLocked = False
        Dim frameSize As String
        ' A settings file found on disk means the session already exists, so its format starts
        ' locked. An in-memory session is treated as locked too.
        If _session Is Nothing Then
            If Directory.Exists(folder) Then
                Dim settingsPath As String = RecordingSession.GetSettingsPath(folder)
                If File.Exists(settingsPath) Then
                    _session = New RecordingSession(settingsPath, False)
                    _formatLocked = True
                End If
            End If
        Else
            _formatLocked = True
        End If
        ' A locked format is released again when the folder can still be changed and the session
        ' holds no recorded data, so an empty session's format stays editable.
        If BrowseButton.Enabled AndAlso _session IsNot Nothing AndAlso Not _session.HasRecordedData() Then _formatLocked = False
        frameSize = "1920x1080"
        frameRate = AppConfig.Default.FrameRate
        interlaced = AppConfig.Default.FrameRateInterlaced
        bitrate = 100
        audioSource = ReplayAudioSource.Camera1
        inTransition = TransitionEffect.Fade.ToString()
        outTransition = TransitionEffect.Fade.ToString()
        eventTransition = TransitionEffect.Fade.ToString()
        eventDuration = 500
        inDuration = 500
        outDuration = 500
        deleteSegments = False
        matchSpeed = False
        masterChannels = ReplayMasterAudioChannels.Master
        fileFormat = ReplayFileFormat.VMXAVI
        If _session IsNot Nothing Then
            frameSize = CStr(_session.Format.FrameSize.Width) & "x" & CStr(_session.Format.FrameSize.Height)
            frameRate = _session.Format.FrameRate
            bitrate = _session.Format.Bitrate
            If _session.Format.FieldOrder = calneRel.FieldOrder.Progressive Then
                interlaced = False
            Else
                interlaced = True
            End If
            audioSource = _session.AudioSource
            inTransition = _session.InTransition
            ' Zero or negative stored durations keep the 500 default, which also covers the 0 that
            ' ApplySettings writes for unparsable text.
            If _session.InDuration > 0 Then inDuration = _session.InDuration
            outTransition = _session.OutTransition
            If _session.OutDuration > 0 Then outDuration = _session.OutDuration
            eventTransition = _session.EventTransition
            If _session.EventDuration > 0 Then eventDuration = _session.EventDuration
            deleteSegments = _session.DeleteSegments
            matchSpeed = _session.MatchReplaySpeed
            fileFormat = _session.Format.FileFormat
            masterChannels = _session.MasterAudioChannels
            ' The warning label appears only for sessions whose stored file format is MPEG.
            If _session.Format.FileFormat = ReplayFileFormat.MPEG Then
                OldReplayWarningLabel.Visible = True
            Else
                OldReplayWarningLabel.Visible = False
            End If
        Else
            OldReplayWarningLabel.Visible = False
        End If
        DeleteSegmentsCheckBox.Checked = deleteSegments
        SizeComboBox.Enabled = Not _formatLocked
        FrameRateComboBox.Enabled = Not _formatLocked
        EventDurationComboBox.Text = CStr(eventDuration)
        InDurationComboBox.Text = CStr(inDuration)
        OutDurationComboBox.Text = CStr(outDuration)
        FillTransitions(InTransitionComboBox, inTransition, True)
        FillTransitions(OutTransitionComboBox, outTransition, True)
        FillTransitions(EventTransitionComboBox, eventTransition, False)
        MatchReplaySpeedCheckBox.Checked = matchSpeed
        FillSizes(frameSize)
        VideoFormatItem.FillComboBox(FrameRateComboBox, frameRate, interlaced, True)
        FillBitrates(fileFormat, bitrate)
        BrowserLauncher.FillEnumComboBox(AudioSourceComboBox, audioSource, CInt(audioSource))
        BrowserLauncher.FillEnumComboBox(MasterAudioChannelsComboBox, masterChannels, CInt(masterChannels))
        ' Ties the master audio combo to the bitrate combo, so LoadSession with lockCameras
        ' disables both.
        MasterAudioChannelsComboBox.Enabled = BitrateComboBox.Enabled
        LoadCameras()
        UpdateRecordingTime()
        UpdateDiskSpace()
        FilterFrameRates()
        ' With at most one camera reported, only slot 1 stays selectable, and with none, slot 1 is
        ' disabled as well.
        If AppHost.Current.GetCameraCount() <= 1 Then
            Camera2ComboBox.Enabled = False
            Camera3ComboBox.Enabled = False
            Camera4ComboBox.Enabled = False
            Camera5ComboBox.Enabled = False
            Camera6ComboBox.Enabled = False
            Camera7ComboBox.Enabled = False
            Camera8ComboBox.Enabled = False
        End If
        If AppHost.Current.GetCameraCount() = 0 Then Camera1ComboBox.Enabled = False
        If AppConfig.Default.RecentReplay Is Nothing Then AppConfig.Default.RecentReplay = New System.Collections.Specialized.StringCollection()
        ' Adds the current folder at the end, which makes it the top item of the dropdown because
        ' the list is shown newest first.
        If Not AppConfig.Default.RecentReplay.Contains(folder) Then AppConfig.Default.RecentReplay.Add(folder)
        SessionFolderComboBox.Items.Clear()
        ' Walks backwards so that RemoveAt on a missing folder does not shift items still to be
        ' visited, and so the most recent entries are added to the dropdown first.
        For index As Integer = AppConfig.Default.RecentReplay.Count - 1 To 0 Step -1
            Dim recentFolder As String = AppConfig.Default.RecentReplay(index)
            If Directory.Exists(recentFolder) Then
                SessionFolderComboBox.Items.Add(recentFolder)
            Else
                AppConfig.Default.RecentReplay.RemoveAt(index)
            End If
        Next
        ' Persists the pruned and extended recent list every time a session loads.
        AppConfig.Default.Save()
        _lastFolder = folder
    End Sub

    ''' <summary>
    ''' Removes rates ReplayRecorder does not support, iterating from the end so indices stay valid.
    ''' If the selection was removed, the first remaining item is chosen.
    ''' </summary>
    Private Sub FilterFrameRates()
        Dim formatItem As VideoFormatItem
        For index As Integer = FrameRateComboBox.Items.Count - 1 To 0 Step -1
            formatItem = CType(FrameRateComboBox.Items(index), VideoFormatItem)
            If Not ReplayRecorder.IsSupportedFrameRate(formatItem.FrameRate) Then FrameRateComboBox.Items.RemoveAt(index)
        Next
        If FrameRateComboBox.SelectedIndex = -1 Then FrameRateComboBox.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Lists every TransitionEffect name, plus four stinger entries when includeStingers is set.
    ''' The event transition never gets stingers. An unknown saved name falls back to the first
    ''' item.
    ''' </summary>
    Private Sub FillTransitions(target As ComboBox, selected As String, includeStingers As Boolean)
        target.Items.Clear()
        Dim transitionNames As New List(Of String)()
        transitionNames.AddRange([Enum].GetNames(GetType(TransitionEffect)))
        If includeStingers Then
            transitionNames.Add("Stinger1")
            transitionNames.Add("Stinger2")
            transitionNames.Add("Stinger3")
            transitionNames.Add("Stinger4")
        End If
        For Each transitionName As String In transitionNames
            target.Items.Add(transitionName)
            ' If a name appears twice, the later occurrence wins the selection.
            If selected = transitionName Then target.SelectedIndex = target.Items.Count - 1
        Next
        If target.SelectedIndex < 0 Then target.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Mirrors the session's channel sources into the camera combos and shows only ChannelCount-1
    ''' slots.
    ''' </summary>
    Private Sub LoadCameras()
        Dim sourceIds As List(Of String)
        Dim sourceNames As New List(Of String)()
        sourceIds = New List(Of String)()
        ' The default of 9 shows all eight slots when no session is loaded.
        Dim channelCount As Integer = 9
        Dim cameraComboBox As ComboBox
        If _session IsNot Nothing Then
            For index As Integer = 0 To _session.ChannelCount - 1
                sourceNames.Add(_session(index).SourceName)
                sourceIds.Add(_session(index).SourceId)
            Next
            channelCount = _session.ChannelCount
        End If
        For index As Integer = 0 To _cameraComboBoxes.Length - 1
            ' For example, ChannelCount 5 shows slots 0 to 3 and hides 4 to 7.
            If index > channelCount - 2 Then
                _cameraComboBoxes(index).Visible = False
                _cameraLabels(index).Visible = False
            Else
                _cameraComboBoxes(index).Visible = True
                _cameraLabels(index).Visible = True
            End If
        Next
        For index As Integer = 0 To _cameraComboBoxes.Length - 1
            cameraComboBox = _cameraComboBoxes(index)
            If sourceIds.Count > index Then
                CameraSource.SelectSource(cameraComboBox, sourceIds(index), sourceNames(index))
            Else
                ' Slots beyond the session's channels, or all slots when there is no session, are
                ' reset with an empty id and name.
                CameraSource.SelectSource(cameraComboBox, "", "")
            End If
        Next
    End Sub

    ''' <summary>
    ''' If the saved size matches none of the fixed entries, nothing is selected.
    ''' </summary>
    Private Sub FillSizes(selected As String)
        SizeComboBox.Items.Clear()
        Dim sizes As String() = New String() {"720x480", "720x576", "1280x720", "1920x1080", "3840x2160"}
        For Each frameSize As String In sizes
            SizeComboBox.Items.Add(frameSize)
            If frameSize = selected Then SizeComboBox.SelectedIndex = SizeComboBox.Items.Count - 1
        Next
    End Sub

    ''' <summary>
    ''' VMXAVI shows quality labels, and other formats show numeric Mbps values.
    ''' </summary>
    Private Sub FillBitrates(fileFormat As ReplayFileFormat, bitrate As Integer)
        BitrateComboBox.Items.Clear()
        If fileFormat = ReplayFileFormat.VMXAVI Then
            BitrateComboBox.Items.Add("HQ")
            BitrateComboBox.Items.Add("SQ")
            BitrateComboBox.Items.Add("LQ")
            ' Thresholds bucket any stored value: 30 becomes LQ, 75 becomes SQ, and 150 becomes
            ' HQ. With GetBitrate, 25, 50 and 100 round-trip exactly.
            If bitrate < 50 Then
                BitrateComboBox.SelectedIndex = 2
            ElseIf bitrate < 100 Then
                BitrateComboBox.SelectedIndex = 1
            Else
                BitrateComboBox.SelectedIndex = 0
            End If
            MbpsLabel.Text = "Quality"
        Else
            Dim bitrates As Integer() = New Integer() {25, 30, 40, 50, 75, 100, 150, 200}
            For Each value As Integer In bitrates
                BitrateComboBox.Items.Add(value)
                ' In the numeric list, a bitrate that is not one of the fixed values leaves
                ' nothing selected.
                If value = bitrate Then BitrateComboBox.SelectedIndex = BitrateComboBox.Items.Count - 1
            Next
            MbpsLabel.Text = "mbps"
        End If
    End Sub

    Private Sub Format_SelectedIndexChanged(sender As Object, e As EventArgs) Handles SizeComboBox.SelectedIndexChanged, FrameRateComboBox.SelectedIndexChanged, BitrateComboBox.SelectedIndexChanged
        UpdateRecordingTime()
    End Sub

    ''' <summary>
    ''' Builds one entry per camera combo, in slot order. A source already chosen in an earlier slot
    ''' becomes a ReplayDeviceType.None source, so each device appears only once in the result.
    ''' </summary>
    Public Function GetCameraSlots() As CameraSource()
        Dim slots As New List(Of CameraSource)()
        For Each cameraComboBox As ComboBox In _cameraComboBoxes
            Dim source As CameraSource = CType(cameraComboBox.SelectedItem, CameraSource)
            Dim duplicate As Boolean = False
            For Each existing As CameraSource In slots
                ' Comparison uses CameraSource.Equals, so what counts as a duplicate is decided by
                ' that type.
                If existing.Equals(source) Then
                    duplicate = True
                    Exit For
                End If
            Next
            If duplicate Then
                slots.Add(New CameraSource(ReplayDeviceType.None, 0))
            Else
                slots.Add(source)
            End If
        Next
        Return slots.ToArray()
    End Function

    Private Sub SessionFolderComboBox_KeyPress(sender As Object, e As KeyPressEventArgs) Handles SessionFolderComboBox.KeyPress
        ' Discarding every keystroke makes the folder text uneditable by typing, so the folder
        ' only changes through the dropdown list or Browse.
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Any selection whose text contains "Stinger" hides the in-duration field and its label. Other
    ''' transitions show them again.
    ''' </summary>
    Private Sub InTransitionComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles InTransitionComboBox.SelectedIndexChanged
        InDurationComboBox.Visible = True
        InMillisecondsLabel.Visible = True
        If InTransitionComboBox.SelectedItem IsNot Nothing AndAlso InTransitionComboBox.SelectedItem.ToString().Contains("Stinger") Then
            InDurationComboBox.Visible = False
            InMillisecondsLabel.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Same rule as the in transition, applied to the out-duration field.
    ''' </summary>
    Private Sub OutTransitionComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles OutTransitionComboBox.SelectedIndexChanged
        OutDurationComboBox.Visible = True
        OutMillisecondsLabel.Visible = True
        If OutTransitionComboBox.SelectedItem IsNot Nothing AndAlso OutTransitionComboBox.SelectedItem.ToString().Contains("Stinger") Then
            OutDurationComboBox.Visible = False
            OutMillisecondsLabel.Visible = False
        End If
    End Sub

    Private Sub RequirementsLinkLabel_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles RequirementsLinkLabel.LinkClicked
        BrowserLauncher.OpenUrl("https://www.replay-help.example/help24/SystemRequirements.html")
    End Sub

    ''' <summary>
    ''' Reloads only when the folder can be changed, no code-driven update is in progress, and the
    ''' lowercased text differs from _lastFolder.
    ''' </summary>
    Private Sub SessionFolderComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles SessionFolderComboBox.SelectedIndexChanged
        Try
            If BrowseButton.Enabled And Not _updatingFolder Then
                Dim folder As String = SessionFolderComboBox.Text.ToLower()
                If folder <> _lastFolder Then
                    Try
                        _updatingFolder = True
                        _session = Nothing
                        ReloadSession()
                        ' Writes back the lowercased folder while the guard is still raised, so
                        ' this assignment does not trigger another reload.
                        SessionFolderComboBox.Text = folder
                    Finally
                        _updatingFolder = False
                    End Try
                End If
            End If
        Catch ex As Exception
            Logger.Show(ex, "Replay_DropdownSelected")
        End Try
    End Sub

    ''' <summary>
    ''' The confirmation shows the current session size. Settings are kept, and only recordings,
    ''' events and audio are removed.
    ''' </summary>
    Private Sub DeleteAllButton_Click(sender As Object, e As EventArgs) Handles DeleteAllButton.Click
        Dim folderSize As String
        Try
            folderSize = ReplayRecorder.GetFolderSize(SessionFolderComboBox.Text)
            Threading.Thread.Sleep(2000)
            If MessageDialogs.ShowMessage("This will delete all Replay Video, Audio and Events in this Session totalling " & folderSize & "." & vbCrLf & "Settings will be kept." & vbCrLf & "Do you wish to proceed?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Nothing) = MsgBoxResult.Yes Then
                If _deleteCallback IsNot Nothing Then
                    ' The callback replaces the direct clear below, so whatever it does is the
                    ' whole deletion.
                    _deleteCallback.DynamicInvoke(Nothing)
                Else
                    ' Locks on the session object while its recordings, events and audio are
                    ' cleared together.
                    SyncLock _session
                        _session.ClearRecordings(True)
                        _session.ClearEvents()
                        _session.ClearAudio()
                    End SyncLock
                End If
                ' Refreshes both labels after deletion, since disk usage has changed.
                UpdateDiskSpace()
                UpdateRecordingTime()
            End If
        Catch ex As Exception
            Logger.Show(ex, "Replay_DeleteAll")
        End Try
    End Sub

End Class
