<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReplayConfigControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SessionFolderLabel = New System.Windows.Forms.Label()
        Me.BrowseButton = New System.Windows.Forms.Button()
        Me.RecordingFormatLabel = New System.Windows.Forms.Label()
        Me.SizeComboBox = New System.Windows.Forms.ComboBox()
        Me.FrameRateComboBox = New System.Windows.Forms.ComboBox()
        Me.BitrateComboBox = New System.Windows.Forms.ComboBox()
        Me.MbpsLabel = New System.Windows.Forms.Label()
        Me.RecordingTimeLabel = New System.Windows.Forms.Label()
        Me.CamerasLabel = New System.Windows.Forms.Label()
        Me.Camera1Label = New System.Windows.Forms.Label()
        Me.Camera1ComboBox = New System.Windows.Forms.ComboBox()
        Me.Camera2ComboBox = New System.Windows.Forms.ComboBox()
        Me.Camera2Label = New System.Windows.Forms.Label()
        Me.Camera3ComboBox = New System.Windows.Forms.ComboBox()
        Me.Camera3Label = New System.Windows.Forms.Label()
        Me.Camera4ComboBox = New System.Windows.Forms.ComboBox()
        Me.Camera4Label = New System.Windows.Forms.Label()
        Me.AudioSourceLabel = New System.Windows.Forms.Label()
        Me.AudioSourceComboBox = New System.Windows.Forms.ComboBox()
        Me.InTransitionComboBox = New System.Windows.Forms.ComboBox()
        Me.InTransitionLabel = New System.Windows.Forms.Label()
        Me.OutTransitionComboBox = New System.Windows.Forms.ComboBox()
        Me.OutTransitionLabel = New System.Windows.Forms.Label()
        Me.EventTransitionComboBox = New System.Windows.Forms.ComboBox()
        Me.EventTransitionLabel = New System.Windows.Forms.Label()
        Me.EventDurationComboBox = New System.Windows.Forms.ComboBox()
        Me.MillisecondsLabel = New System.Windows.Forms.Label()
        Me.DeleteSegmentsCheckBox = New System.Windows.Forms.CheckBox()
        Me.SessionFolderComboBox = New System.Windows.Forms.ComboBox()
        Me.InMillisecondsLabel = New System.Windows.Forms.Label()
        Me.InDurationComboBox = New System.Windows.Forms.ComboBox()
        Me.OutMillisecondsLabel = New System.Windows.Forms.Label()
        Me.OutDurationComboBox = New System.Windows.Forms.ComboBox()
        Me.RequirementsLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.DiskSpaceUsedLabel = New System.Windows.Forms.Label()
        Me.DeleteAllButton = New System.Windows.Forms.Button()
        Me.MatchReplaySpeedCheckBox = New System.Windows.Forms.CheckBox()
        Me.Camera8ComboBox = New System.Windows.Forms.ComboBox()
        Me.Camera8Label = New System.Windows.Forms.Label()
        Me.Camera7ComboBox = New System.Windows.Forms.ComboBox()
        Me.Camera7Label = New System.Windows.Forms.Label()
        Me.Camera6ComboBox = New System.Windows.Forms.ComboBox()
        Me.Camera6Label = New System.Windows.Forms.Label()
        Me.Camera5ComboBox = New System.Windows.Forms.ComboBox()
        Me.Camera5Label = New System.Windows.Forms.Label()
        Me.MasterAudioChannelsComboBox = New System.Windows.Forms.ComboBox()
        Me.MasterAudioChannelsLabel = New System.Windows.Forms.Label()
        Me.OldReplayWarningLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'SessionFolderLabel
        '
        Me.SessionFolderLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SessionFolderLabel.Location = New System.Drawing.Point(3, 27)
        Me.SessionFolderLabel.Name = "lblSessionFolder"
        Me.SessionFolderLabel.Size = New System.Drawing.Size(157, 13)
        Me.SessionFolderLabel.TabIndex = 0
        Me.SessionFolderLabel.Text = "Session Folder"
        Me.SessionFolderLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BrowseButton
        '
        Me.BrowseButton.Location = New System.Drawing.Point(670, 17)
        Me.BrowseButton.Name = "cmdBrowse"
        Me.BrowseButton.Size = New System.Drawing.Size(114, 32)
        Me.BrowseButton.TabIndex = 2
        Me.BrowseButton.Text = "Browse"
        Me.BrowseButton.UseVisualStyleBackColor = True
        '
        'RecordingFormatLabel
        '
        Me.RecordingFormatLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RecordingFormatLabel.Location = New System.Drawing.Point(0, 63)
        Me.RecordingFormatLabel.Name = "lblRecordingFormat"
        Me.RecordingFormatLabel.Size = New System.Drawing.Size(160, 13)
        Me.RecordingFormatLabel.TabIndex = 3
        Me.RecordingFormatLabel.Text = "Recording Format"
        Me.RecordingFormatLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SizeComboBox
        '
        Me.SizeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SizeComboBox.FormattingEnabled = True
        Me.SizeComboBox.Items.AddRange(New Object() {"720x480", "720x576", "1280x720", "1920x1080", "3840x2160"})
        Me.SizeComboBox.Location = New System.Drawing.Point(173, 60)
        Me.SizeComboBox.Name = "cboSize"
        Me.SizeComboBox.Size = New System.Drawing.Size(168, 21)
        Me.SizeComboBox.TabIndex = 4
        '
        'FrameRateComboBox
        '
        Me.FrameRateComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FrameRateComboBox.FormattingEnabled = True
        Me.FrameRateComboBox.Location = New System.Drawing.Point(347, 60)
        Me.FrameRateComboBox.Name = "cboFrameRate"
        Me.FrameRateComboBox.Size = New System.Drawing.Size(113, 21)
        Me.FrameRateComboBox.TabIndex = 5
        '
        'BitrateComboBox
        '
        Me.BitrateComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BitrateComboBox.FormattingEnabled = True
        Me.BitrateComboBox.Items.AddRange(New Object() {"25", "30", "40", "50", "75", "100", "150", "200"})
        Me.BitrateComboBox.Location = New System.Drawing.Point(466, 60)
        Me.BitrateComboBox.Name = "cboBitrate"
        Me.BitrateComboBox.Size = New System.Drawing.Size(69, 21)
        Me.BitrateComboBox.TabIndex = 6
        '
        'MbpsLabel
        '
        Me.MbpsLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MbpsLabel.Location = New System.Drawing.Point(541, 63)
        Me.MbpsLabel.Name = "lblMbps"
        Me.MbpsLabel.Size = New System.Drawing.Size(111, 13)
        Me.MbpsLabel.TabIndex = 7
        Me.MbpsLabel.Text = "Mbps"
        Me.MbpsLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'RecordingTimeLabel
        '
        Me.RecordingTimeLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.RecordingTimeLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RecordingTimeLabel.ForeColor = System.Drawing.Color.White
        Me.RecordingTimeLabel.Location = New System.Drawing.Point(173, 99)
        Me.RecordingTimeLabel.Name = "lblRecordingTime"
        Me.RecordingTimeLabel.Size = New System.Drawing.Size(479, 36)
        Me.RecordingTimeLabel.TabIndex = 8
        Me.RecordingTimeLabel.Text = "00:00:00 recording time available"
        Me.RecordingTimeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CamerasLabel
        '
        Me.CamerasLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CamerasLabel.Location = New System.Drawing.Point(0, 210)
        Me.CamerasLabel.Name = "lblCameras"
        Me.CamerasLabel.Size = New System.Drawing.Size(160, 13)
        Me.CamerasLabel.TabIndex = 9
        Me.CamerasLabel.Text = "Cameras"
        Me.CamerasLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Camera1Label
        '
        Me.Camera1Label.BackColor = System.Drawing.Color.Navy
        Me.Camera1Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Camera1Label.ForeColor = System.Drawing.Color.White
        Me.Camera1Label.Location = New System.Drawing.Point(173, 210)
        Me.Camera1Label.Name = "lbl1"
        Me.Camera1Label.Size = New System.Drawing.Size(16, 16)
        Me.Camera1Label.TabIndex = 10
        Me.Camera1Label.Text = "1"
        Me.Camera1Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Camera1ComboBox
        '
        Me.Camera1ComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Camera1ComboBox.FormattingEnabled = True
        Me.Camera1ComboBox.Location = New System.Drawing.Point(195, 207)
        Me.Camera1ComboBox.Name = "cboCamera1"
        Me.Camera1ComboBox.Size = New System.Drawing.Size(243, 21)
        Me.Camera1ComboBox.TabIndex = 11
        '
        'Camera2ComboBox
        '
        Me.Camera2ComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Camera2ComboBox.FormattingEnabled = True
        Me.Camera2ComboBox.Location = New System.Drawing.Point(195, 234)
        Me.Camera2ComboBox.Name = "cboCamera2"
        Me.Camera2ComboBox.Size = New System.Drawing.Size(243, 21)
        Me.Camera2ComboBox.TabIndex = 13
        '
        'Camera2Label
        '
        Me.Camera2Label.BackColor = System.Drawing.Color.Navy
        Me.Camera2Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Camera2Label.ForeColor = System.Drawing.Color.White
        Me.Camera2Label.Location = New System.Drawing.Point(173, 237)
        Me.Camera2Label.Name = "lbl2"
        Me.Camera2Label.Size = New System.Drawing.Size(16, 16)
        Me.Camera2Label.TabIndex = 12
        Me.Camera2Label.Text = "2"
        Me.Camera2Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Camera3ComboBox
        '
        Me.Camera3ComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Camera3ComboBox.FormattingEnabled = True
        Me.Camera3ComboBox.Location = New System.Drawing.Point(195, 261)
        Me.Camera3ComboBox.Name = "cboCamera3"
        Me.Camera3ComboBox.Size = New System.Drawing.Size(243, 21)
        Me.Camera3ComboBox.TabIndex = 15
        '
        'Camera3Label
        '
        Me.Camera3Label.BackColor = System.Drawing.Color.Navy
        Me.Camera3Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Camera3Label.ForeColor = System.Drawing.Color.White
        Me.Camera3Label.Location = New System.Drawing.Point(173, 264)
        Me.Camera3Label.Name = "lbl3"
        Me.Camera3Label.Size = New System.Drawing.Size(16, 16)
        Me.Camera3Label.TabIndex = 14
        Me.Camera3Label.Text = "3"
        Me.Camera3Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Camera4ComboBox
        '
        Me.Camera4ComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Camera4ComboBox.FormattingEnabled = True
        Me.Camera4ComboBox.Location = New System.Drawing.Point(195, 290)
        Me.Camera4ComboBox.Name = "cboCamera4"
        Me.Camera4ComboBox.Size = New System.Drawing.Size(243, 21)
        Me.Camera4ComboBox.TabIndex = 17
        '
        'Camera4Label
        '
        Me.Camera4Label.BackColor = System.Drawing.Color.Navy
        Me.Camera4Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Camera4Label.ForeColor = System.Drawing.Color.White
        Me.Camera4Label.Location = New System.Drawing.Point(173, 291)
        Me.Camera4Label.Name = "lbl4"
        Me.Camera4Label.Size = New System.Drawing.Size(16, 16)
        Me.Camera4Label.TabIndex = 16
        Me.Camera4Label.Text = "4"
        Me.Camera4Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AudioSourceLabel
        '
        Me.AudioSourceLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AudioSourceLabel.Location = New System.Drawing.Point(0, 339)
        Me.AudioSourceLabel.Name = "lblAudioSource"
        Me.AudioSourceLabel.Size = New System.Drawing.Size(160, 13)
        Me.AudioSourceLabel.TabIndex = 19
        Me.AudioSourceLabel.Text = "Playback Audio Source"
        Me.AudioSourceLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AudioSourceComboBox
        '
        Me.AudioSourceComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AudioSourceComboBox.FormattingEnabled = True
        Me.AudioSourceComboBox.Location = New System.Drawing.Point(173, 336)
        Me.AudioSourceComboBox.Name = "cboAudioSource"
        Me.AudioSourceComboBox.Size = New System.Drawing.Size(168, 21)
        Me.AudioSourceComboBox.TabIndex = 20
        '
        'InTransitionComboBox
        '
        Me.InTransitionComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.InTransitionComboBox.FormattingEnabled = True
        Me.InTransitionComboBox.Location = New System.Drawing.Point(173, 372)
        Me.InTransitionComboBox.Name = "cboInTransition"
        Me.InTransitionComboBox.Size = New System.Drawing.Size(168, 21)
        Me.InTransitionComboBox.TabIndex = 22
        '
        'InTransitionLabel
        '
        Me.InTransitionLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InTransitionLabel.Location = New System.Drawing.Point(0, 375)
        Me.InTransitionLabel.Name = "lblInTransition"
        Me.InTransitionLabel.Size = New System.Drawing.Size(160, 13)
        Me.InTransitionLabel.TabIndex = 21
        Me.InTransitionLabel.Text = "In Transition"
        Me.InTransitionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'OutTransitionComboBox
        '
        Me.OutTransitionComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.OutTransitionComboBox.FormattingEnabled = True
        Me.OutTransitionComboBox.Location = New System.Drawing.Point(173, 399)
        Me.OutTransitionComboBox.Name = "cboOutTransition"
        Me.OutTransitionComboBox.Size = New System.Drawing.Size(168, 21)
        Me.OutTransitionComboBox.TabIndex = 24
        '
        'OutTransitionLabel
        '
        Me.OutTransitionLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OutTransitionLabel.Location = New System.Drawing.Point(0, 402)
        Me.OutTransitionLabel.Name = "lblOutTransition"
        Me.OutTransitionLabel.Size = New System.Drawing.Size(160, 13)
        Me.OutTransitionLabel.TabIndex = 23
        Me.OutTransitionLabel.Text = "Out Transition"
        Me.OutTransitionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EventTransitionComboBox
        '
        Me.EventTransitionComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.EventTransitionComboBox.FormattingEnabled = True
        Me.EventTransitionComboBox.Location = New System.Drawing.Point(173, 426)
        Me.EventTransitionComboBox.Name = "cboEventTransition"
        Me.EventTransitionComboBox.Size = New System.Drawing.Size(168, 21)
        Me.EventTransitionComboBox.TabIndex = 26
        '
        'EventTransitionLabel
        '
        Me.EventTransitionLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EventTransitionLabel.Location = New System.Drawing.Point(0, 429)
        Me.EventTransitionLabel.Name = "lblEventTransition"
        Me.EventTransitionLabel.Size = New System.Drawing.Size(160, 13)
        Me.EventTransitionLabel.TabIndex = 25
        Me.EventTransitionLabel.Text = "Event Transition"
        Me.EventTransitionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EventDurationComboBox
        '
        Me.EventDurationComboBox.FormattingEnabled = True
        Me.EventDurationComboBox.Items.AddRange(New Object() {"100", "200", "300", "400", "500", "800", "1000", "1500", "2000"})
        Me.EventDurationComboBox.Location = New System.Drawing.Point(347, 426)
        Me.EventDurationComboBox.Name = "cboEventDuration"
        Me.EventDurationComboBox.Size = New System.Drawing.Size(101, 21)
        Me.EventDurationComboBox.TabIndex = 27
        Me.EventDurationComboBox.Text = "500"
        '
        'MillisecondsLabel
        '
        Me.MillisecondsLabel.AutoSize = True
        Me.MillisecondsLabel.Location = New System.Drawing.Point(464, 429)
        Me.MillisecondsLabel.Name = "lblMS"
        Me.MillisecondsLabel.Size = New System.Drawing.Size(63, 13)
        Me.MillisecondsLabel.TabIndex = 28
        Me.MillisecondsLabel.Text = "milliseconds"
        '
        'DeleteSegmentsCheckBox
        '
        Me.DeleteSegmentsCheckBox.AutoSize = True
        Me.DeleteSegmentsCheckBox.Location = New System.Drawing.Point(173, 178)
        Me.DeleteSegmentsCheckBox.Name = "chkDeleteSegments"
        Me.DeleteSegmentsCheckBox.Size = New System.Drawing.Size(284, 17)
        Me.DeleteSegmentsCheckBox.TabIndex = 29
        Me.DeleteSegmentsCheckBox.Text = "Automatically delete prior video when disk space is low"
        Me.DeleteSegmentsCheckBox.UseVisualStyleBackColor = True
        '
        'SessionFolderComboBox
        '
        Me.SessionFolderComboBox.FormattingEnabled = True
        Me.SessionFolderComboBox.Location = New System.Drawing.Point(173, 24)
        Me.SessionFolderComboBox.Name = "txtSessionFolder"
        Me.SessionFolderComboBox.Size = New System.Drawing.Size(479, 21)
        Me.SessionFolderComboBox.TabIndex = 30
        '
        'InMillisecondsLabel
        '
        Me.InMillisecondsLabel.AutoSize = True
        Me.InMillisecondsLabel.Location = New System.Drawing.Point(464, 375)
        Me.InMillisecondsLabel.Name = "lblMS3"
        Me.InMillisecondsLabel.Size = New System.Drawing.Size(63, 13)
        Me.InMillisecondsLabel.TabIndex = 32
        Me.InMillisecondsLabel.Text = "milliseconds"
        '
        'InDurationComboBox
        '
        Me.InDurationComboBox.FormattingEnabled = True
        Me.InDurationComboBox.Items.AddRange(New Object() {"100", "200", "300", "400", "500", "800", "1000", "1500", "2000"})
        Me.InDurationComboBox.Location = New System.Drawing.Point(347, 372)
        Me.InDurationComboBox.Name = "cboInDuration"
        Me.InDurationComboBox.Size = New System.Drawing.Size(101, 21)
        Me.InDurationComboBox.TabIndex = 31
        Me.InDurationComboBox.Text = "500"
        '
        'OutMillisecondsLabel
        '
        Me.OutMillisecondsLabel.AutoSize = True
        Me.OutMillisecondsLabel.Location = New System.Drawing.Point(464, 402)
        Me.OutMillisecondsLabel.Name = "lblMS2"
        Me.OutMillisecondsLabel.Size = New System.Drawing.Size(63, 13)
        Me.OutMillisecondsLabel.TabIndex = 34
        Me.OutMillisecondsLabel.Text = "milliseconds"
        '
        'OutDurationComboBox
        '
        Me.OutDurationComboBox.FormattingEnabled = True
        Me.OutDurationComboBox.Items.AddRange(New Object() {"100", "200", "300", "400", "500", "800", "1000", "1500", "2000"})
        Me.OutDurationComboBox.Location = New System.Drawing.Point(347, 399)
        Me.OutDurationComboBox.Name = "cboOutDuration"
        Me.OutDurationComboBox.Size = New System.Drawing.Size(101, 21)
        Me.OutDurationComboBox.TabIndex = 33
        Me.OutDurationComboBox.Text = "500"
        '
        'RequirementsLinkLabel
        '
        Me.RequirementsLinkLabel.AutoSize = True
        Me.RequirementsLinkLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RequirementsLinkLabel.LinkColor = System.Drawing.Color.DarkBlue
        Me.RequirementsLinkLabel.Location = New System.Drawing.Point(171, 0)
        Me.RequirementsLinkLabel.Name = "lblRequirements"
        Me.RequirementsLinkLabel.Size = New System.Drawing.Size(475, 16)
        Me.RequirementsLinkLabel.TabIndex = 35
        Me.RequirementsLinkLabel.TabStop = True
        Me.RequirementsLinkLabel.Text = "Important: Click here to see the Instant Replay system requirements."
        '
        'DiskSpaceUsedLabel
        '
        Me.DiskSpaceUsedLabel.BackColor = System.Drawing.Color.Green
        Me.DiskSpaceUsedLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DiskSpaceUsedLabel.ForeColor = System.Drawing.Color.White
        Me.DiskSpaceUsedLabel.Location = New System.Drawing.Point(173, 137)
        Me.DiskSpaceUsedLabel.Name = "lblDiskSpaceUsed"
        Me.DiskSpaceUsedLabel.Size = New System.Drawing.Size(354, 36)
        Me.DiskSpaceUsedLabel.TabIndex = 36
        Me.DiskSpaceUsedLabel.Text = "0 GB disk space used"
        Me.DiskSpaceUsedLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DeleteAllButton
        '
        Me.DeleteAllButton.Location = New System.Drawing.Point(532, 137)
        Me.DeleteAllButton.Name = "cmdDeleteAll"
        Me.DeleteAllButton.Size = New System.Drawing.Size(120, 36)
        Me.DeleteAllButton.TabIndex = 37
        Me.DeleteAllButton.Text = "Delete All"
        Me.DeleteAllButton.UseVisualStyleBackColor = True
        '
        'MatchReplaySpeedCheckBox
        '
        Me.MatchReplaySpeedCheckBox.AutoSize = True
        Me.MatchReplaySpeedCheckBox.Location = New System.Drawing.Point(544, 429)
        Me.MatchReplaySpeedCheckBox.Name = "chkEventTransitionMatchSpeed"
        Me.MatchReplaySpeedCheckBox.Size = New System.Drawing.Size(126, 17)
        Me.MatchReplaySpeedCheckBox.TabIndex = 38
        Me.MatchReplaySpeedCheckBox.Text = "Match Replay Speed"
        Me.MatchReplaySpeedCheckBox.UseVisualStyleBackColor = True
        '
        'Camera8ComboBox
        '
        Me.Camera8ComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Camera8ComboBox.FormattingEnabled = True
        Me.Camera8ComboBox.Location = New System.Drawing.Point(470, 290)
        Me.Camera8ComboBox.Name = "cboCamera8"
        Me.Camera8ComboBox.Size = New System.Drawing.Size(243, 21)
        Me.Camera8ComboBox.TabIndex = 46
        '
        'Camera8Label
        '
        Me.Camera8Label.BackColor = System.Drawing.Color.Navy
        Me.Camera8Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Camera8Label.ForeColor = System.Drawing.Color.White
        Me.Camera8Label.Location = New System.Drawing.Point(448, 291)
        Me.Camera8Label.Name = "lbl8"
        Me.Camera8Label.Size = New System.Drawing.Size(16, 16)
        Me.Camera8Label.TabIndex = 45
        Me.Camera8Label.Text = "8"
        Me.Camera8Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Camera7ComboBox
        '
        Me.Camera7ComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Camera7ComboBox.FormattingEnabled = True
        Me.Camera7ComboBox.Location = New System.Drawing.Point(470, 261)
        Me.Camera7ComboBox.Name = "cboCamera7"
        Me.Camera7ComboBox.Size = New System.Drawing.Size(243, 21)
        Me.Camera7ComboBox.TabIndex = 44
        '
        'Camera7Label
        '
        Me.Camera7Label.BackColor = System.Drawing.Color.Navy
        Me.Camera7Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Camera7Label.ForeColor = System.Drawing.Color.White
        Me.Camera7Label.Location = New System.Drawing.Point(448, 264)
        Me.Camera7Label.Name = "lbl7"
        Me.Camera7Label.Size = New System.Drawing.Size(16, 16)
        Me.Camera7Label.TabIndex = 43
        Me.Camera7Label.Text = "7"
        Me.Camera7Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Camera6ComboBox
        '
        Me.Camera6ComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Camera6ComboBox.FormattingEnabled = True
        Me.Camera6ComboBox.Location = New System.Drawing.Point(470, 234)
        Me.Camera6ComboBox.Name = "cboCamera6"
        Me.Camera6ComboBox.Size = New System.Drawing.Size(243, 21)
        Me.Camera6ComboBox.TabIndex = 42
        '
        'Camera6Label
        '
        Me.Camera6Label.BackColor = System.Drawing.Color.Navy
        Me.Camera6Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Camera6Label.ForeColor = System.Drawing.Color.White
        Me.Camera6Label.Location = New System.Drawing.Point(448, 237)
        Me.Camera6Label.Name = "lbl6"
        Me.Camera6Label.Size = New System.Drawing.Size(16, 16)
        Me.Camera6Label.TabIndex = 41
        Me.Camera6Label.Text = "6"
        Me.Camera6Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Camera5ComboBox
        '
        Me.Camera5ComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Camera5ComboBox.FormattingEnabled = True
        Me.Camera5ComboBox.Location = New System.Drawing.Point(470, 207)
        Me.Camera5ComboBox.Name = "cboCamera5"
        Me.Camera5ComboBox.Size = New System.Drawing.Size(243, 21)
        Me.Camera5ComboBox.TabIndex = 40
        '
        'Camera5Label
        '
        Me.Camera5Label.BackColor = System.Drawing.Color.Navy
        Me.Camera5Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Camera5Label.ForeColor = System.Drawing.Color.White
        Me.Camera5Label.Location = New System.Drawing.Point(448, 210)
        Me.Camera5Label.Name = "lbl5"
        Me.Camera5Label.Size = New System.Drawing.Size(16, 16)
        Me.Camera5Label.TabIndex = 39
        Me.Camera5Label.Text = "5"
        Me.Camera5Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MasterAudioChannelsComboBox
        '
        Me.MasterAudioChannelsComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MasterAudioChannelsComboBox.FormattingEnabled = True
        Me.MasterAudioChannelsComboBox.Location = New System.Drawing.Point(544, 336)
        Me.MasterAudioChannelsComboBox.Name = "cboMasterAudioChannels"
        Me.MasterAudioChannelsComboBox.Size = New System.Drawing.Size(168, 21)
        Me.MasterAudioChannelsComboBox.TabIndex = 48
        '
        'MasterAudioChannelsLabel
        '
        Me.MasterAudioChannelsLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MasterAudioChannelsLabel.Location = New System.Drawing.Point(375, 339)
        Me.MasterAudioChannelsLabel.Name = "lblMasterAudioChannels"
        Me.MasterAudioChannelsLabel.Size = New System.Drawing.Size(160, 13)
        Me.MasterAudioChannelsLabel.TabIndex = 47
        Me.MasterAudioChannelsLabel.Text = "Master Audio Channels"
        Me.MasterAudioChannelsLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'OldReplayWarningLabel
        '
        Me.OldReplayWarningLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.OldReplayWarningLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OldReplayWarningLabel.ForeColor = System.Drawing.Color.White
        Me.OldReplayWarningLabel.Location = New System.Drawing.Point(173, 48)
        Me.OldReplayWarningLabel.Name = "lblReplayOldWarning"
        Me.OldReplayWarningLabel.Size = New System.Drawing.Size(479, 47)
        Me.OldReplayWarningLabel.TabIndex = 49
        Me.OldReplayWarningLabel.Text = "Warning: This replay folder was created in an older version of vMix. To use the n" & _
            "ew replay features, create a new empty session."
        Me.OldReplayWarningLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.OldReplayWarningLabel.Visible = False
        '
        'ReplayConfigControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.OldReplayWarningLabel)
        Me.Controls.Add(Me.MasterAudioChannelsComboBox)
        Me.Controls.Add(Me.MasterAudioChannelsLabel)
        Me.Controls.Add(Me.Camera8ComboBox)
        Me.Controls.Add(Me.Camera8Label)
        Me.Controls.Add(Me.Camera7ComboBox)
        Me.Controls.Add(Me.Camera7Label)
        Me.Controls.Add(Me.Camera6ComboBox)
        Me.Controls.Add(Me.Camera6Label)
        Me.Controls.Add(Me.Camera5ComboBox)
        Me.Controls.Add(Me.Camera5Label)
        Me.Controls.Add(Me.MatchReplaySpeedCheckBox)
        Me.Controls.Add(Me.DeleteAllButton)
        Me.Controls.Add(Me.DiskSpaceUsedLabel)
        Me.Controls.Add(Me.RequirementsLinkLabel)
        Me.Controls.Add(Me.OutMillisecondsLabel)
        Me.Controls.Add(Me.OutDurationComboBox)
        Me.Controls.Add(Me.InMillisecondsLabel)
        Me.Controls.Add(Me.InDurationComboBox)
        Me.Controls.Add(Me.SessionFolderComboBox)
        Me.Controls.Add(Me.DeleteSegmentsCheckBox)
        Me.Controls.Add(Me.MillisecondsLabel)
        Me.Controls.Add(Me.EventDurationComboBox)
        Me.Controls.Add(Me.EventTransitionComboBox)
        Me.Controls.Add(Me.EventTransitionLabel)
        Me.Controls.Add(Me.OutTransitionComboBox)
        Me.Controls.Add(Me.OutTransitionLabel)
        Me.Controls.Add(Me.InTransitionComboBox)
        Me.Controls.Add(Me.InTransitionLabel)
        Me.Controls.Add(Me.AudioSourceComboBox)
        Me.Controls.Add(Me.AudioSourceLabel)
        Me.Controls.Add(Me.Camera4ComboBox)
        Me.Controls.Add(Me.Camera4Label)
        Me.Controls.Add(Me.Camera3ComboBox)
        Me.Controls.Add(Me.Camera3Label)
        Me.Controls.Add(Me.Camera2ComboBox)
        Me.Controls.Add(Me.Camera2Label)
        Me.Controls.Add(Me.Camera1ComboBox)
        Me.Controls.Add(Me.Camera1Label)
        Me.Controls.Add(Me.CamerasLabel)
        Me.Controls.Add(Me.RecordingTimeLabel)
        Me.Controls.Add(Me.MbpsLabel)
        Me.Controls.Add(Me.BitrateComboBox)
        Me.Controls.Add(Me.FrameRateComboBox)
        Me.Controls.Add(Me.SizeComboBox)
        Me.Controls.Add(Me.RecordingFormatLabel)
        Me.Controls.Add(Me.BrowseButton)
        Me.Controls.Add(Me.SessionFolderLabel)
        Me.Name = "UIReplayConfig"
        Me.Size = New System.Drawing.Size(794, 459)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents SessionFolderLabel As System.Windows.Forms.Label
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents RecordingFormatLabel As System.Windows.Forms.Label
    Friend WithEvents SizeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents FrameRateComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents BitrateComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents MbpsLabel As System.Windows.Forms.Label
    Friend WithEvents RecordingTimeLabel As System.Windows.Forms.Label
    Friend WithEvents CamerasLabel As System.Windows.Forms.Label
    Friend WithEvents Camera1Label As System.Windows.Forms.Label
    Friend WithEvents Camera1ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Camera2ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Camera2Label As System.Windows.Forms.Label
    Friend WithEvents Camera3ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Camera3Label As System.Windows.Forms.Label
    Friend WithEvents Camera4ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Camera4Label As System.Windows.Forms.Label
    Friend WithEvents AudioSourceLabel As System.Windows.Forms.Label
    Friend WithEvents AudioSourceComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents InTransitionComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents InTransitionLabel As System.Windows.Forms.Label
    Friend WithEvents OutTransitionComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents OutTransitionLabel As System.Windows.Forms.Label
    Friend WithEvents EventTransitionComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents EventTransitionLabel As System.Windows.Forms.Label
    Friend WithEvents EventDurationComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents MillisecondsLabel As System.Windows.Forms.Label
    Friend WithEvents DeleteSegmentsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SessionFolderComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents InMillisecondsLabel As System.Windows.Forms.Label
    Friend WithEvents InDurationComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents OutMillisecondsLabel As System.Windows.Forms.Label
    Friend WithEvents OutDurationComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents RequirementsLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents DiskSpaceUsedLabel As System.Windows.Forms.Label
    Friend WithEvents DeleteAllButton As System.Windows.Forms.Button
    Friend WithEvents MatchReplaySpeedCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Camera8ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Camera8Label As System.Windows.Forms.Label
    Friend WithEvents Camera7ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Camera7Label As System.Windows.Forms.Label
    Friend WithEvents Camera6ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Camera6Label As System.Windows.Forms.Label
    Friend WithEvents Camera5ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Camera5Label As System.Windows.Forms.Label
    Friend WithEvents MasterAudioChannelsComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents MasterAudioChannelsLabel As System.Windows.Forms.Label
    Friend WithEvents OldReplayWarningLabel As System.Windows.Forms.Label

End Class
