<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class ReplayConfigureForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReplayConfigureForm))
        Me.FooterPanel = New System.Windows.Forms.Panel()
        Me.CancelCmd = New ActionButton()
        Me.OkCmd = New ActionButton()
        Me.SectionMenu = New calneRel.UIVerticalMenu()
        Me.PageTabs = New calneRel.UITablessControl()
        Me.SessionTab = New System.Windows.Forms.TabPage()
        Me.EventsTab = New System.Windows.Forms.TabPage()
        Me.IdDigitsLabel = New System.Windows.Forms.Label()
        Me.IdDigitsCombo = New System.Windows.Forms.ComboBox()
        Me.ContinuePlaybackCheck = New System.Windows.Forms.CheckBox()
        Me.SortEventsCheck = New System.Windows.Forms.CheckBox()
        Me.EventNamesPanel = New System.Windows.Forms.Panel()
        Me.EventNamesLabel = New System.Windows.Forms.Label()
        Me.DoubleClickPlayCheck = New System.Windows.Forms.CheckBox()
        Me.PostrollSecondsLabel = New System.Windows.Forms.Label()
        Me.PostRollCombo = New System.Windows.Forms.ComboBox()
        Me.PostrollLabel = New System.Windows.Forms.Label()
        Me.PrerollSecondsLabel = New System.Windows.Forms.Label()
        Me.PreRollCombo = New System.Windows.Forms.ComboBox()
        Me.PrerollLabel = New System.Windows.Forms.Label()
        Me.TagsTab = New System.Windows.Forms.TabPage()
        Me.ExportTagsButton = New System.Windows.Forms.Button()
        Me.ImportTagsButton = New System.Windows.Forms.Button()
        Me.TagsLabel = New System.Windows.Forms.Label()
        Me.TagsBox = New System.Windows.Forms.TextBox()
        Me.MusicTab = New System.Windows.Forms.TabPage()
        Me.MusicFileBox = New System.Windows.Forms.TextBox()
        Me.MusicLabel = New System.Windows.Forms.Label()
        Me.BrowseMusicButton = New System.Windows.Forms.Button()
        Me.OptionsTab = New System.Windows.Forms.TabPage()
        Me.SourcePreviewsCheck = New System.Windows.Forms.CheckBox()
        Me.SlowMotionAudioCheck = New System.Windows.Forms.CheckBox()
        Me.LiveModeCheck = New System.Windows.Forms.CheckBox()
        Me.MenuHolderPanel = New System.Windows.Forms.Panel()
        Me.PlayEventsOutputCheck = New System.Windows.Forms.CheckBox()
        Me.FooterPanel.SuspendLayout()
        Me.PageTabs.SuspendLayout()
        Me.EventsTab.SuspendLayout()
        Me.TagsTab.SuspendLayout()
        Me.MusicTab.SuspendLayout()
        Me.OptionsTab.SuspendLayout()
        Me.SuspendLayout()
        '
        'FooterPanel
        '
        Me.FooterPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.FooterPanel.Controls.Add(Me.CancelCmd)
        Me.FooterPanel.Controls.Add(Me.OkCmd)
        Me.FooterPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FooterPanel.Location = New System.Drawing.Point(178, 471)
        Me.FooterPanel.Name = "pFooter"
        Me.FooterPanel.Size = New System.Drawing.Size(811, 51)
        Me.FooterPanel.TabIndex = 55
        '
        'CancelCmd
        '
        Me.CancelCmd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelCmd.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.CancelCmd.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelCmd.ButtonImage = Nothing
        Me.CancelCmd.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.CancelCmd.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.CancelCmd.ButtonStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CancelCmd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.CancelCmd.ForeColor = System.Drawing.Color.White
        Me.CancelCmd.Location = New System.Drawing.Point(650, 6)
        Me.CancelCmd.Name = "cmdCancel"
        Me.CancelCmd.ButtonPadding = 0
        Me.CancelCmd.Size = New System.Drawing.Size(149, 34)
        Me.CancelCmd.TabIndex = 115
        Me.CancelCmd.Text = "Cancel"
        Me.CancelCmd.UseVisualStyleBackColor = False
        '
        'OkCmd
        '
        Me.OkCmd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkCmd.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.OkCmd.ButtonImage = Nothing
        Me.OkCmd.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.OkCmd.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.OkCmd.ButtonStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OkCmd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.OkCmd.ForeColor = System.Drawing.Color.White
        Me.OkCmd.Location = New System.Drawing.Point(529, 6)
        Me.OkCmd.Name = "cmdOK"
        Me.OkCmd.ButtonPadding = 0
        Me.OkCmd.Size = New System.Drawing.Size(112, 34)
        Me.OkCmd.TabIndex = 114
        Me.OkCmd.Text = "OK"
        Me.OkCmd.UseVisualStyleBackColor = False
        '
        'SectionMenu
        '
        Me.SectionMenu.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.SectionMenu.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.SectionMenu.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.SectionMenu.FormattingEnabled = True
        Me.SectionMenu.ItemHeight = 30
        Me.SectionMenu.Items.AddRange(New Object() {"Session", "Events", "Music", "Tags", "Options"})
        Me.SectionMenu.Location = New System.Drawing.Point(0, 0)
        Me.SectionMenu.Name = "tMenu"
        Me.SectionMenu.Size = New System.Drawing.Size(178, 510)
        Me.SectionMenu.TabIndex = 56
        '
        'PageTabs
        '
        Me.PageTabs.Controls.Add(Me.SessionTab)
        Me.PageTabs.Controls.Add(Me.EventsTab)
        Me.PageTabs.Controls.Add(Me.TagsTab)
        Me.PageTabs.Controls.Add(Me.MusicTab)
        Me.PageTabs.Controls.Add(Me.OptionsTab)
        Me.PageTabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PageTabs.Location = New System.Drawing.Point(178, 0)
        Me.PageTabs.Name = "tTabs"
        Me.PageTabs.SelectedIndex = 0
        Me.PageTabs.Size = New System.Drawing.Size(811, 471)
        Me.PageTabs.TabIndex = 57
        '
        'SessionTab
        '
        Me.SessionTab.Location = New System.Drawing.Point(4, 22)
        Me.SessionTab.Name = "tSession"
        Me.SessionTab.Padding = New System.Windows.Forms.Padding(3)
        Me.SessionTab.Size = New System.Drawing.Size(803, 445)
        Me.SessionTab.TabIndex = 0
        Me.SessionTab.Text = "Session"
        Me.SessionTab.UseVisualStyleBackColor = True
        '
        'EventsTab
        '
        Me.EventsTab.Controls.Add(Me.PlayEventsOutputCheck)
        Me.EventsTab.Controls.Add(Me.IdDigitsLabel)
        Me.EventsTab.Controls.Add(Me.IdDigitsCombo)
        Me.EventsTab.Controls.Add(Me.ContinuePlaybackCheck)
        Me.EventsTab.Controls.Add(Me.SortEventsCheck)
        Me.EventsTab.Controls.Add(Me.EventNamesPanel)
        Me.EventsTab.Controls.Add(Me.EventNamesLabel)
        Me.EventsTab.Controls.Add(Me.DoubleClickPlayCheck)
        Me.EventsTab.Controls.Add(Me.PostrollSecondsLabel)
        Me.EventsTab.Controls.Add(Me.PostRollCombo)
        Me.EventsTab.Controls.Add(Me.PostrollLabel)
        Me.EventsTab.Controls.Add(Me.PrerollSecondsLabel)
        Me.EventsTab.Controls.Add(Me.PreRollCombo)
        Me.EventsTab.Controls.Add(Me.PrerollLabel)
        Me.EventsTab.Location = New System.Drawing.Point(4, 22)
        Me.EventsTab.Name = "tEvents"
        Me.EventsTab.Size = New System.Drawing.Size(803, 445)
        Me.EventsTab.TabIndex = 1
        Me.EventsTab.Text = "Events"
        Me.EventsTab.UseVisualStyleBackColor = True
        '
        'IdDigitsLabel
        '
        Me.IdDigitsLabel.Location = New System.Drawing.Point(13, 182)
        Me.IdDigitsLabel.Name = "lblIDDigits"
        Me.IdDigitsLabel.Size = New System.Drawing.Size(118, 17)
        Me.IdDigitsLabel.TabIndex = 16
        Me.IdDigitsLabel.Text = "ID Digits"
        Me.IdDigitsLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'IdDigitsCombo
        '
        Me.IdDigitsCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.IdDigitsCombo.FormattingEnabled = True
        Me.IdDigitsCombo.Location = New System.Drawing.Point(137, 179)
        Me.IdDigitsCombo.Name = "cboIDDigits"
        Me.IdDigitsCombo.Size = New System.Drawing.Size(236, 21)
        Me.IdDigitsCombo.TabIndex = 15
        '
        'ContinuePlaybackCheck
        '
        Me.ContinuePlaybackCheck.AutoSize = True
        Me.ContinuePlaybackCheck.Location = New System.Drawing.Point(137, 125)
        Me.ContinuePlaybackCheck.Name = "chkContinuePlaybackAfterEvents"
        Me.ContinuePlaybackCheck.Size = New System.Drawing.Size(253, 17)
        Me.ContinuePlaybackCheck.TabIndex = 14
        Me.ContinuePlaybackCheck.Text = "Continue playback after Events have completed"
        Me.ContinuePlaybackCheck.UseVisualStyleBackColor = True
        '
        'SortEventsCheck
        '
        Me.SortEventsCheck.AutoSize = True
        Me.SortEventsCheck.Location = New System.Drawing.Point(137, 102)
        Me.SortEventsCheck.Name = "chkSortEvents"
        Me.SortEventsCheck.Size = New System.Drawing.Size(212, 17)
        Me.SortEventsCheck.TabIndex = 13
        Me.SortEventsCheck.Text = "Automatically Sort New Events By Time"
        Me.SortEventsCheck.UseVisualStyleBackColor = True
        '
        'EventNamesPanel
        '
        Me.EventNamesPanel.AutoScroll = True
        Me.EventNamesPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EventNamesPanel.Location = New System.Drawing.Point(137, 231)
        Me.EventNamesPanel.Name = "pEventNames"
        Me.EventNamesPanel.Size = New System.Drawing.Size(635, 209)
        Me.EventNamesPanel.TabIndex = 12
        '
        'EventNamesLabel
        '
        Me.EventNamesLabel.AutoSize = True
        Me.EventNamesLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EventNamesLabel.Location = New System.Drawing.Point(134, 211)
        Me.EventNamesLabel.Name = "lblEventNames"
        Me.EventNamesLabel.Size = New System.Drawing.Size(82, 13)
        Me.EventNamesLabel.TabIndex = 11
        Me.EventNamesLabel.Text = "Event Names"
        '
        'DoubleClickPlayCheck
        '
        Me.DoubleClickPlayCheck.AutoSize = True
        Me.DoubleClickPlayCheck.Location = New System.Drawing.Point(137, 78)
        Me.DoubleClickPlayCheck.Name = "chkDoubleClickPlay"
        Me.DoubleClickPlayCheck.Size = New System.Drawing.Size(188, 17)
        Me.DoubleClickPlayCheck.TabIndex = 10
        Me.DoubleClickPlayCheck.Text = "Enable Double Click to Play Event"
        Me.DoubleClickPlayCheck.UseVisualStyleBackColor = True
        '
        'PostrollSecondsLabel
        '
        Me.PostrollSecondsLabel.Location = New System.Drawing.Point(302, 44)
        Me.PostrollSecondsLabel.Name = "lblpostrollSeconds"
        Me.PostrollSecondsLabel.Size = New System.Drawing.Size(118, 17)
        Me.PostrollSecondsLabel.TabIndex = 9
        Me.PostrollSecondsLabel.Text = "seconds"
        Me.PostrollSecondsLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PostRollCombo
        '
        Me.PostRollCombo.FormattingEnabled = True
        Me.PostRollCombo.Items.AddRange(New Object() {"0", "1", "2", "5", "10"})
        Me.PostRollCombo.Location = New System.Drawing.Point(137, 43)
        Me.PostRollCombo.Name = "cboPostRoll"
        Me.PostRollCombo.Size = New System.Drawing.Size(159, 21)
        Me.PostRollCombo.TabIndex = 8
        Me.PostRollCombo.Text = "0"
        '
        'PostrollLabel
        '
        Me.PostrollLabel.Location = New System.Drawing.Point(13, 43)
        Me.PostrollLabel.Name = "lblPostroll"
        Me.PostrollLabel.Size = New System.Drawing.Size(118, 17)
        Me.PostrollLabel.TabIndex = 7
        Me.PostrollLabel.Text = "Post Roll"
        Me.PostrollLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PrerollSecondsLabel
        '
        Me.PrerollSecondsLabel.Location = New System.Drawing.Point(302, 17)
        Me.PrerollSecondsLabel.Name = "lblprerollSeconds"
        Me.PrerollSecondsLabel.Size = New System.Drawing.Size(118, 17)
        Me.PrerollSecondsLabel.TabIndex = 6
        Me.PrerollSecondsLabel.Text = "seconds"
        Me.PrerollSecondsLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PreRollCombo
        '
        Me.PreRollCombo.FormattingEnabled = True
        Me.PreRollCombo.Items.AddRange(New Object() {"0", "1", "2", "5", "10"})
        Me.PreRollCombo.Location = New System.Drawing.Point(137, 16)
        Me.PreRollCombo.Name = "cboPreRoll"
        Me.PreRollCombo.Size = New System.Drawing.Size(159, 21)
        Me.PreRollCombo.TabIndex = 5
        Me.PreRollCombo.Text = "0"
        '
        'PrerollLabel
        '
        Me.PrerollLabel.Location = New System.Drawing.Point(13, 16)
        Me.PrerollLabel.Name = "lblPreroll"
        Me.PrerollLabel.Size = New System.Drawing.Size(118, 17)
        Me.PrerollLabel.TabIndex = 4
        Me.PrerollLabel.Text = "Pre Roll"
        Me.PrerollLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TagsTab
        '
        Me.TagsTab.Controls.Add(Me.ExportTagsButton)
        Me.TagsTab.Controls.Add(Me.ImportTagsButton)
        Me.TagsTab.Controls.Add(Me.TagsLabel)
        Me.TagsTab.Controls.Add(Me.TagsBox)
        Me.TagsTab.Location = New System.Drawing.Point(4, 22)
        Me.TagsTab.Name = "tTags"
        Me.TagsTab.Padding = New System.Windows.Forms.Padding(3)
        Me.TagsTab.Size = New System.Drawing.Size(803, 445)
        Me.TagsTab.TabIndex = 2
        Me.TagsTab.Text = "Tags"
        Me.TagsTab.UseVisualStyleBackColor = True
        '
        'ExportTagsButton
        '
        Me.ExportTagsButton.Location = New System.Drawing.Point(129, 46)
        Me.ExportTagsButton.Name = "cmdExportTags"
        Me.ExportTagsButton.Size = New System.Drawing.Size(117, 29)
        Me.ExportTagsButton.TabIndex = 3
        Me.ExportTagsButton.Text = "Export"
        Me.ExportTagsButton.UseVisualStyleBackColor = True
        '
        'ImportTagsButton
        '
        Me.ImportTagsButton.Location = New System.Drawing.Point(6, 46)
        Me.ImportTagsButton.Name = "cmdImportTags"
        Me.ImportTagsButton.Size = New System.Drawing.Size(117, 29)
        Me.ImportTagsButton.TabIndex = 2
        Me.ImportTagsButton.Text = "Import"
        Me.ImportTagsButton.UseVisualStyleBackColor = True
        '
        'TagsLabel
        '
        Me.TagsLabel.Location = New System.Drawing.Point(6, 13)
        Me.TagsLabel.Name = "lblTags"
        Me.TagsLabel.Size = New System.Drawing.Size(789, 30)
        Me.TagsLabel.TabIndex = 1
        Me.TagsLabel.Text = "Enter in Tags, one per Line that can be selected from the dropdown box in the Rep" & _
    "lay Controller"
        '
        'TagsBox
        '
        Me.TagsBox.AcceptsReturn = True
        Me.TagsBox.Location = New System.Drawing.Point(6, 86)
        Me.TagsBox.Multiline = True
        Me.TagsBox.Name = "txtTags"
        Me.TagsBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TagsBox.Size = New System.Drawing.Size(789, 353)
        Me.TagsBox.TabIndex = 0
        Me.TagsBox.TabStop = False
        '
        'MusicTab
        '
        Me.MusicTab.Controls.Add(Me.MusicFileBox)
        Me.MusicTab.Controls.Add(Me.MusicLabel)
        Me.MusicTab.Controls.Add(Me.BrowseMusicButton)
        Me.MusicTab.Location = New System.Drawing.Point(4, 22)
        Me.MusicTab.Name = "tMusic"
        Me.MusicTab.Padding = New System.Windows.Forms.Padding(3)
        Me.MusicTab.Size = New System.Drawing.Size(803, 445)
        Me.MusicTab.TabIndex = 3
        Me.MusicTab.Text = "Music"
        Me.MusicTab.UseVisualStyleBackColor = True
        '
        'MusicFileBox
        '
        Me.MusicFileBox.Location = New System.Drawing.Point(159, 16)
        Me.MusicFileBox.Name = "txtMusicFilename"
        Me.MusicFileBox.ReadOnly = True
        Me.MusicFileBox.Size = New System.Drawing.Size(534, 20)
        Me.MusicFileBox.TabIndex = 1
        '
        'MusicLabel
        '
        Me.MusicLabel.Location = New System.Drawing.Point(15, 16)
        Me.MusicLabel.Name = "lblMusic"
        Me.MusicLabel.Size = New System.Drawing.Size(118, 17)
        Me.MusicLabel.TabIndex = 0
        Me.MusicLabel.Text = "Background Music"
        Me.MusicLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BrowseMusicButton
        '
        Me.BrowseMusicButton.Location = New System.Drawing.Point(699, 10)
        Me.BrowseMusicButton.Name = "cmdBrowseMusic"
        Me.BrowseMusicButton.Size = New System.Drawing.Size(96, 30)
        Me.BrowseMusicButton.TabIndex = 3
        Me.BrowseMusicButton.Text = "Browse"
        Me.BrowseMusicButton.UseVisualStyleBackColor = True
        '
        'OptionsTab
        '
        Me.OptionsTab.Controls.Add(Me.SourcePreviewsCheck)
        Me.OptionsTab.Controls.Add(Me.SlowMotionAudioCheck)
        Me.OptionsTab.Controls.Add(Me.LiveModeCheck)
        Me.OptionsTab.Location = New System.Drawing.Point(4, 22)
        Me.OptionsTab.Name = "tOptions"
        Me.OptionsTab.Padding = New System.Windows.Forms.Padding(3)
        Me.OptionsTab.Size = New System.Drawing.Size(803, 445)
        Me.OptionsTab.TabIndex = 4
        Me.OptionsTab.Text = "Options"
        Me.OptionsTab.UseVisualStyleBackColor = True
        '
        'SourcePreviewsCheck
        '
        Me.SourcePreviewsCheck.AutoSize = True
        Me.SourcePreviewsCheck.Location = New System.Drawing.Point(22, 41)
        Me.SourcePreviewsCheck.Name = "chkSourcePreviews"
        Me.SourcePreviewsCheck.Size = New System.Drawing.Size(300, 17)
        Me.SourcePreviewsCheck.TabIndex = 2
        Me.SourcePreviewsCheck.Text = "Show preview of all camera angles when not in Live mode"
        Me.SourcePreviewsCheck.UseVisualStyleBackColor = True
        '
        'SlowMotionAudioCheck
        '
        Me.SlowMotionAudioCheck.AutoSize = True
        Me.SlowMotionAudioCheck.Location = New System.Drawing.Point(22, 66)
        Me.SlowMotionAudioCheck.Name = "chkSlowMotionAudio"
        Me.SlowMotionAudioCheck.Size = New System.Drawing.Size(206, 17)
        Me.SlowMotionAudioCheck.TabIndex = 1
        Me.SlowMotionAudioCheck.Text = "Play audio when speed is below 100%"
        Me.SlowMotionAudioCheck.UseVisualStyleBackColor = True
        '
        'LiveModeCheck
        '
        Me.LiveModeCheck.AutoSize = True
        Me.LiveModeCheck.Location = New System.Drawing.Point(22, 17)
        Me.LiveModeCheck.Name = "chkLiveMode"
        Me.LiveModeCheck.Size = New System.Drawing.Size(292, 17)
        Me.LiveModeCheck.TabIndex = 0
        Me.LiveModeCheck.Text = "Show live sources in Replay A and B when in Live mode"
        Me.LiveModeCheck.UseVisualStyleBackColor = True
        '
        'MenuHolderPanel
        '
        Me.MenuHolderPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.MenuHolderPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.MenuHolderPanel.Location = New System.Drawing.Point(0, 0)
        Me.MenuHolderPanel.Name = "pMenuHolder"
        Me.MenuHolderPanel.Size = New System.Drawing.Size(178, 522)
        Me.MenuHolderPanel.TabIndex = 4
        '
        'PlayEventsOutputCheck
        '
        Me.PlayEventsOutputCheck.AutoSize = True
        Me.PlayEventsOutputCheck.Location = New System.Drawing.Point(137, 148)
        Me.PlayEventsOutputCheck.Name = "chkPlayEventsOutput"
        Me.PlayEventsOutputCheck.Size = New System.Drawing.Size(276, 17)
        Me.PlayEventsOutputCheck.TabIndex = 17
        Me.PlayEventsOutputCheck.Text = "Play Events button automatically transitions to Output"
        Me.PlayEventsOutputCheck.UseVisualStyleBackColor = True
        '
        'ReplayConfigureForm
        '
        Me.AcceptButton = Me.OkCmd
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.CancelCmd
        Me.ClientSize = New System.Drawing.Size(989, 522)
        Me.Controls.Add(Me.PageTabs)
        Me.Controls.Add(Me.FooterPanel)
        Me.Controls.Add(Me.SectionMenu)
        Me.Controls.Add(Me.MenuHolderPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReplayConfigure"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configure Instant Replay"
        Me.FooterPanel.ResumeLayout(False)
        Me.PageTabs.ResumeLayout(False)
        Me.EventsTab.ResumeLayout(False)
        Me.EventsTab.PerformLayout()
        Me.TagsTab.ResumeLayout(False)
        Me.TagsTab.PerformLayout()
        Me.MusicTab.ResumeLayout(False)
        Me.MusicTab.PerformLayout()
        Me.OptionsTab.ResumeLayout(False)
        Me.OptionsTab.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FooterPanel As System.Windows.Forms.Panel
    Friend WithEvents CancelCmd As ActionButton
    Friend WithEvents OkCmd As ActionButton
    Friend WithEvents SectionMenu As calneRel.UIVerticalMenu
    Friend WithEvents PageTabs As calneRel.UITablessControl
    Friend WithEvents SessionTab As System.Windows.Forms.TabPage
    Friend WithEvents EventsTab As System.Windows.Forms.TabPage
    Friend WithEvents MusicLabel As System.Windows.Forms.Label
    Friend WithEvents MusicFileBox As System.Windows.Forms.TextBox
    Friend WithEvents BrowseMusicButton As System.Windows.Forms.Button
    Friend WithEvents MenuHolderPanel As System.Windows.Forms.Panel
    Friend WithEvents TagsTab As System.Windows.Forms.TabPage
    Friend WithEvents TagsBox As System.Windows.Forms.TextBox
    Friend WithEvents TagsLabel As System.Windows.Forms.Label
    Friend WithEvents PrerollLabel As System.Windows.Forms.Label
    Friend WithEvents PreRollCombo As System.Windows.Forms.ComboBox
    Friend WithEvents PrerollSecondsLabel As System.Windows.Forms.Label
    Friend WithEvents PostrollSecondsLabel As System.Windows.Forms.Label
    Friend WithEvents PostRollCombo As System.Windows.Forms.ComboBox
    Friend WithEvents PostrollLabel As System.Windows.Forms.Label
    Friend WithEvents MusicTab As System.Windows.Forms.TabPage
    Friend WithEvents ExportTagsButton As System.Windows.Forms.Button
    Friend WithEvents ImportTagsButton As System.Windows.Forms.Button
    Friend WithEvents DoubleClickPlayCheck As System.Windows.Forms.CheckBox
    Friend WithEvents OptionsTab As System.Windows.Forms.TabPage
    Friend WithEvents LiveModeCheck As System.Windows.Forms.CheckBox
    Friend WithEvents EventNamesPanel As System.Windows.Forms.Panel
    Friend WithEvents EventNamesLabel As System.Windows.Forms.Label
    Friend WithEvents SlowMotionAudioCheck As System.Windows.Forms.CheckBox
    Friend WithEvents SortEventsCheck As System.Windows.Forms.CheckBox
    Friend WithEvents SourcePreviewsCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ContinuePlaybackCheck As System.Windows.Forms.CheckBox
    Friend WithEvents IdDigitsLabel As System.Windows.Forms.Label
    Friend WithEvents IdDigitsCombo As System.Windows.Forms.ComboBox
    Friend WithEvents PlayEventsOutputCheck As System.Windows.Forms.CheckBox
End Class
