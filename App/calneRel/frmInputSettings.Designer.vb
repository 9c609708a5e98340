Namespace calneRel
Partial Class frmInputSettings
    Inherits System.Windows.Forms.Form

    'Windows Form Designer generated code
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInputSettings))
        Me.cmdProperties = New System.Windows.Forms.Button
        Me.ShowBorderCheckBox = New System.Windows.Forms.CheckBox
        Me.AutoSizeCheckBox = New System.Windows.Forms.CheckBox
        Me.chkPausePreview = New System.Windows.Forms.CheckBox
        Me.chkRestart = New System.Windows.Forms.CheckBox
        Me.chkAutoMixAudio = New System.Windows.Forms.CheckBox
        Me.txtSourceAspectRatio = New System.Windows.Forms.TextBox
        Me.lblInfoSourceAspectRatio = New System.Windows.Forms.Label
        Me.txtSourceFrameRate = New System.Windows.Forms.TextBox
        Me.lblInfoFrameRate = New System.Windows.Forms.Label
        Me.txtSourceResolution = New System.Windows.Forms.TextBox
        Me.lblInfoResolution = New System.Windows.Forms.Label
        Me.txtTitle = New System.Windows.Forms.TextBox
        Me.lblName = New System.Windows.Forms.Label
        Me.chkSharpen = New System.Windows.Forms.CheckBox
        Me.chkDeinterlace = New System.Windows.Forms.CheckBox
        Me.cboAspectRatio = New System.Windows.Forms.ComboBox
        Me.lblAspectRatio = New System.Windows.Forms.Label
        Me.pColor = New System.Windows.Forms.Panel
        Me.LogPanel = New System.Windows.Forms.Panel
        Me.chkRec601Fix = New System.Windows.Forms.CheckBox
        Me.tbRed = New System.Windows.Forms.TrackBar
        Me.lblBlue = New System.Windows.Forms.Label
        Me.tbBlue = New System.Windows.Forms.TrackBar
        Me.EnableShadowCheckBox = New System.Windows.Forms.CheckBox
        Me.tbGreen = New System.Windows.Forms.TrackBar
        Me.SubtitleTextBox = New System.Windows.Forms.TextBox
        Me.txtBlack = New System.Windows.Forms.TextBox
        Me.DurationTrackBar = New System.Windows.Forms.TrackBar
        Me.lblGreen = New System.Windows.Forms.Label
        Me.DurationValueLabel = New System.Windows.Forms.Label
        Me.txtWhite = New System.Windows.Forms.TextBox
        Me.TitleTextBox = New System.Windows.Forms.TextBox
        Me.txtRed = New System.Windows.Forms.TextBox
        Me.OpacityTrackBar = New System.Windows.Forms.TrackBar
        Me.lblRed = New System.Windows.Forms.Label
        Me.OpacityValueLabel = New System.Windows.Forms.Label
        Me.txtGreen = New System.Windows.Forms.TextBox
        Me.cmdAuto = New System.Windows.Forms.Button
        Me.tbWhite = New System.Windows.Forms.TrackBar
        Me.cmdAutoWhiteBalance = New System.Windows.Forms.Button
        Me.txtBlue = New System.Windows.Forms.TextBox
        Me.cmdReset = New System.Windows.Forms.Button
        Me.lblWhiteStretch = New System.Windows.Forms.Label
        Me.cmdRGBSet = New System.Windows.Forms.Button
        Me.lblBlackStretch = New System.Windows.Forms.Label
        Me.cmdYUVSet = New System.Windows.Forms.Button
        Me.tbBlack = New System.Windows.Forms.TrackBar
        Me.EnableLoggingCheckBox = New System.Windows.Forms.CheckBox
        Me.PreviewPanel = New System.Windows.Forms.Panel
        Me.pColorKey = New System.Windows.Forms.Panel
        Me.FooterBarPanel = New System.Windows.Forms.Panel
        Me.chkColorKey = New System.Windows.Forms.CheckBox
        Me.pctColorKey = New System.Windows.Forms.PictureBox
        Me.cmdSelectColorKey = New System.Windows.Forms.Button
        Me.cmdAutoSelect = New System.Windows.Forms.Button
        Me.gTolerance = New System.Windows.Forms.GroupBox
        Me.cmdAutoGreenScreen3 = New System.Windows.Forms.Button
        Me.cmdAutoGreenScreen2 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.PresetComboBox = New System.Windows.Forms.ComboBox
        Me.tGreenFilterTransparencyThreshold = New System.Windows.Forms.TrackBar
        Me.chkAntiAliasing = New System.Windows.Forms.CheckBox
        Me.chkGreenFilter = New System.Windows.Forms.CheckBox
        Me.cmdResetTolerance = New System.Windows.Forms.Button
        Me.cmdAutoGreenScreen = New System.Windows.Forms.Button
        Me.tGreenScreen = New System.Windows.Forms.TrackBar
        Me.lblChromaKey = New System.Windows.Forms.Label
        Me.tToleranceB = New System.Windows.Forms.TrackBar
        Me.tToleranceG = New System.Windows.Forms.TrackBar
        Me.tToleranceR = New System.Windows.Forms.TrackBar
        Me.lblRedKey = New System.Windows.Forms.Label
        Me.lblBlueKey = New System.Windows.Forms.Label
        Me.lblGreenKey = New System.Windows.Forms.Label
        Me.OptionsGroupBox = New System.Windows.Forms.GroupBox
        Me.VolumeTrackBar = New System.Windows.Forms.TrackBar
        Me.ThemeComboBox = New System.Windows.Forms.ComboBox
        Me.StatusLabel = New System.Windows.Forms.Label
        Me.VolumeLabel = New System.Windows.Forms.Label
        Me.MultiViewList = New System.Windows.Forms.ListView
        Me.EnableOutlineCheckBox = New System.Windows.Forms.CheckBox
        Me.cboPosition = New System.Windows.Forms.ComboBox
        Me.pCrop = New System.Windows.Forms.Panel
        Me.txtCropY2 = New System.Windows.Forms.TextBox
        Me.txtCropX2 = New System.Windows.Forms.TextBox
        Me.txtCropY1 = New System.Windows.Forms.TextBox
        Me.txtCropX1 = New System.Windows.Forms.TextBox
        Me.tCropY2 = New System.Windows.Forms.TrackBar
        Me.tCropX2 = New System.Windows.Forms.TrackBar
        Me.tCropY1 = New System.Windows.Forms.TrackBar
        Me.tCropX1 = New System.Windows.Forms.TrackBar
        Me.lblCropX1 = New System.Windows.Forms.Label
        Me.lblCropY1 = New System.Windows.Forms.Label
        Me.lblCropX2 = New System.Windows.Forms.Label
        Me.lblCropY2 = New System.Windows.Forms.Label
        Me.cmdResetPosition = New System.Windows.Forms.Button
        Me.SubtitleLabel = New System.Windows.Forms.Label
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.cboTallyNumber = New System.Windows.Forms.ComboBox
        Me.lblTallyNumber = New System.Windows.Forms.Label
        Me.cboCOMPort = New System.Windows.Forms.ComboBox
        Me.lblComPort = New System.Windows.Forms.Label
        Me.lstFilters = New System.Windows.Forms.ListBox
        Me.dlgColor = New System.Windows.Forms.ColorDialog
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me._components)
        Me.HeaderPanel = New System.Windows.Forms.Panel
        Me.ThemeLabel = New System.Windows.Forms.Label
        Me.HostTextBox = New System.Windows.Forms.TextBox
        Me.LanguageComboBox = New System.Windows.Forms.ComboBox
        Me.LanguageLabel = New System.Windows.Forms.Label
        Me.SidePanel = New System.Windows.Forms.Panel
        Me.VersionLabel = New System.Windows.Forms.Label
        Me.ButtonFlowPanel = New System.Windows.Forms.FlowLayoutPanel
        Me.NameLabel = New System.Windows.Forms.Label
        Me.ResetButton = New System.Windows.Forms.Button
        Me.BrowseButton = New System.Windows.Forms.Button
        Me.FooterPanel = New System.Windows.Forms.Panel
        Me.pOverlays = New System.Windows.Forms.Panel
        Me.RightPanel = New System.Windows.Forms.Panel
        Me.pBorder = New System.Windows.Forms.Panel
        Me.chkEnableBorder = New System.Windows.Forms.CheckBox
        Me.ContentPanel = New System.Windows.Forms.Panel
        Me.RetryLabel = New System.Windows.Forms.Label
        Me.TimeoutLabel = New System.Windows.Forms.Label
        Me.LogLabel = New System.Windows.Forms.Label
        Me.LeftPanel = New System.Windows.Forms.Panel
        Me.chkPTZInputThumbnail = New System.Windows.Forms.CheckBox
        Me.cboPTZZoom = New System.Windows.Forms.ComboBox
        Me.txtPTZConnection = New System.Windows.Forms.ComboBox
        Me.pPTZButtons = New System.Windows.Forms.Panel
        Me.lblPTZSupport = New System.Windows.Forms.Label
        Me.cmdPTZConnect = New System.Windows.Forms.Button
        Me.lblConnectionDescription = New System.Windows.Forms.Label
        Me.lblConnectionName = New System.Windows.Forms.Label
        Me.cboPTZProvider = New System.Windows.Forms.ComboBox
        Me.lblPTZProvider = New System.Windows.Forms.Label
        Me.ToolbarPanel = New System.Windows.Forms.Panel
        Me.HelpLabel = New System.Windows.Forms.Label
        Me.TestButton = New System.Windows.Forms.Button
        Me.PortLabel = New System.Windows.Forms.Label
        Me.UrlLabel = New System.Windows.Forms.Label
        Me.UrlTextBox = New System.Windows.Forms.TextBox
        Me.FormatLabel = New System.Windows.Forms.Label
        Me.StatusPanel = New System.Windows.Forms.Panel
        Me.ButtonPanel = New System.Windows.Forms.Panel
        Me.lblTriggerMix = New System.Windows.Forms.Label
        Me.cboTriggerMix = New System.Windows.Forms.ComboBox
        Me.lblTriggerSelectable = New System.Windows.Forms.Label
        Me.cboTriggerSelectable = New System.Windows.Forms.ComboBox
        Me.lblFunctionHelp = New System.Windows.Forms.Label
        Me.lblValueHelp = New System.Windows.Forms.Label
        Me.PresetNameTextBox = New System.Windows.Forms.TextBox
        Me.MainLayoutPanel = New System.Windows.Forms.TableLayoutPanel
        Me.DetailsPanel = New System.Windows.Forms.Panel
        Me.ConnectButton = New System.Windows.Forms.Button
        Me.DisconnectButton = New System.Windows.Forms.Button
        Me.DelayTextBox = New System.Windows.Forms.TextBox
        Me.FormatComboBox = New System.Windows.Forms.ComboBox
        Me.MoveUpButton = New System.Windows.Forms.Button
        Me.AddButton = New System.Windows.Forms.Button
        Me.RemoveButton = New System.Windows.Forms.Button
        Me.SearchTextBox = New System.Windows.Forms.TextBox
        Me.SourceComboBox = New System.Windows.Forms.ComboBox
        Me.pColorCorrectPro = New System.Windows.Forms.Panel
        Me.pctLGGHolder = New System.Windows.Forms.Panel
        Me.cmCCPresets = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.cmdOpenCCPreset = New System.Windows.Forms.ToolStripMenuItem
        Me.cmdSaveCCPreset = New System.Windows.Forms.ToolStripMenuItem
        Me.cmdClearCCPresets = New System.Windows.Forms.ToolStripMenuItem
        Me.presetSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.cmdExportMultiView = New calneRel.StyledButton
        Me.cmdImportMultiView = New calneRel.StyledButton
        Me.OkButton = New calneRel.StyledButton
        Me.CancelButton = New calneRel.StyledButton
        Me.MainZoomPreview = New calneRel.ZoomPreview
        Me.UiBorderSettings1 = New calneRel.UIBorderSettings
        Me.PrimaryColor = New calneRel.MetroPanel
        Me.InputList = New calneRel.MetroListView
        Me.NameColumn = New System.Windows.Forms.ColumnHeader
        Me.TypeColumn = New System.Windows.Forms.ColumnHeader
        Me.IndexColumn = New System.Windows.Forms.ColumnHeader
        Me.StatusColumn = New System.Windows.Forms.ColumnHeader
        Me.DurationColumn = New System.Windows.Forms.ColumnHeader
        Me.PresetColumn = New System.Windows.Forms.ColumnHeader
        Me.cMix = New System.Windows.Forms.ColumnHeader
        Me.SourceList = New calneRel.FunctionComboBox
        Me.ptzControls = New calneRel.UIPTZ
        Me.HelpButton = New calneRel.StyledButton
        Me.cmdCCOn = New calneRel.StyledButton
        Me.cbSat = New calneRel.UIColorBar
        Me.cbHue = New calneRel.UIColorBar
        Me.cmdCCAuto = New calneRel.StyledButton
        Me.cmdCCPresets = New calneRel.PresetButton
        Me.cwGain = New calneRel.UIColorWheel
        Me.cmdColorWheelsDisplay = New calneRel.StyledButton
        Me.cwLift = New calneRel.UIColorWheel
        Me.cwGamma = New calneRel.UIColorWheel
        Me.ApplyButton = New calneRel.StyledButton
        Me.cmdCopy = New calneRel.StyledButton
        Me.SettingsMenu = New calneRel.UIVerticalMenu
        Me.pColor.SuspendLayout()
        Me.LogPanel.SuspendLayout()
        CType(Me.tbRed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbBlue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbGreen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DurationTrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OpacityTrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbWhite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbBlack, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PreviewPanel.SuspendLayout()
        Me.pColorKey.SuspendLayout()
        Me.FooterBarPanel.SuspendLayout()
        CType(Me.pctColorKey, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gTolerance.SuspendLayout()
        CType(Me.tGreenFilterTransparencyThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tGreenScreen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tToleranceB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tToleranceG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tToleranceR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.OptionsGroupBox.SuspendLayout()
        CType(Me.VolumeTrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pCrop.SuspendLayout()
        CType(Me.tCropY2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tCropX2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tCropY1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tCropX1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderPanel.SuspendLayout()
        Me.SidePanel.SuspendLayout()
        Me.FooterPanel.SuspendLayout()
        Me.RightPanel.SuspendLayout()
        Me.pBorder.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        Me.LeftPanel.SuspendLayout()
        Me.ToolbarPanel.SuspendLayout()
        Me.StatusPanel.SuspendLayout()
        Me.ButtonPanel.SuspendLayout()
        Me.MainLayoutPanel.SuspendLayout()
        Me.DetailsPanel.SuspendLayout()
        Me.pColorCorrectPro.SuspendLayout()
        Me.pctLGGHolder.SuspendLayout()
        Me.cmCCPresets.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdProperties
        '
        Me.cmdProperties.Location = New System.Drawing.Point(15, 246)
        Me.cmdProperties.Name = "cmdProperties"
        Me.cmdProperties.Size = New System.Drawing.Size(134, 30)
        Me.cmdProperties.TabIndex = 1
        Me.cmdProperties.Text = "Properties"
        Me.cmdProperties.UseVisualStyleBackColor = True
        '
        'ShowBorderCheckBox
        '
        Me.ShowBorderCheckBox.AutoSize = True
        Me.ShowBorderCheckBox.ForeColor = System.Drawing.Color.Black
        Me.ShowBorderCheckBox.Location = New System.Drawing.Point(137, 192)
        Me.ShowBorderCheckBox.Name = "chkMirror"
        Me.ShowBorderCheckBox.Size = New System.Drawing.Size(52, 17)
        Me.ShowBorderCheckBox.TabIndex = 44
        Me.ShowBorderCheckBox.Text = "Mirror"
        Me.ShowBorderCheckBox.UseVisualStyleBackColor = True
        '
        'AutoSizeCheckBox
        '
        Me.AutoSizeCheckBox.AutoSize = True
        Me.AutoSizeCheckBox.ForeColor = System.Drawing.Color.Black
        Me.AutoSizeCheckBox.Location = New System.Drawing.Point(137, 245)
        Me.AutoSizeCheckBox.Name = "chkPlayActive"
        Me.AutoSizeCheckBox.Size = New System.Drawing.Size(182, 17)
        Me.AutoSizeCheckBox.TabIndex = 20
        Me.AutoSizeCheckBox.Text = "Automatically Play with Transition"
        Me.AutoSizeCheckBox.UseVisualStyleBackColor = True
        '
        'chkPausePreview
        '
        Me.chkPausePreview.AutoSize = True
        Me.chkPausePreview.ForeColor = System.Drawing.Color.Black
        Me.chkPausePreview.Location = New System.Drawing.Point(137, 291)
        Me.chkPausePreview.Name = "chkPausePreview"
        Me.chkPausePreview.Size = New System.Drawing.Size(194, 17)
        Me.chkPausePreview.TabIndex = 19
        Me.chkPausePreview.Text = "Automatically Pause after Transition"
        Me.chkPausePreview.UseVisualStyleBackColor = True
        '
        'chkRestart
        '
        Me.chkRestart.AutoSize = True
        Me.chkRestart.ForeColor = System.Drawing.Color.Black
        Me.chkRestart.Location = New System.Drawing.Point(137, 268)
        Me.chkRestart.Name = "chkRestart"
        Me.chkRestart.Size = New System.Drawing.Size(196, 17)
        Me.chkRestart.TabIndex = 18
        Me.chkRestart.Text = "Automatically Restart with Transition"
        Me.chkRestart.UseVisualStyleBackColor = True
        '
        'chkAutoMixAudio
        '
        Me.chkAutoMixAudio.AutoSize = True
        Me.chkAutoMixAudio.ForeColor = System.Drawing.Color.Black
        Me.chkAutoMixAudio.Location = New System.Drawing.Point(137, 222)
        Me.chkAutoMixAudio.Name = "chkAutoMixAudio"
        Me.chkAutoMixAudio.Size = New System.Drawing.Size(135, 17)
        Me.chkAutoMixAudio.TabIndex = 17
        Me.chkAutoMixAudio.Text = "Automatically mix audio"
        Me.chkAutoMixAudio.UseVisualStyleBackColor = True
        '
        'txtSourceAspectRatio
        '
        Me.txtSourceAspectRatio.Location = New System.Drawing.Point(647, 68)
        Me.txtSourceAspectRatio.Name = "txtSourceAspectRatio"
        Me.txtSourceAspectRatio.ReadOnly = True
        Me.txtSourceAspectRatio.Size = New System.Drawing.Size(281, 20)
        Me.txtSourceAspectRatio.TabIndex = 7
        '
        'lblInfoSourceAspectRatio
        '
        Me.lblInfoSourceAspectRatio.ForeColor = System.Drawing.Color.Black
        Me.lblInfoSourceAspectRatio.Location = New System.Drawing.Point(504, 71)
        Me.lblInfoSourceAspectRatio.Name = "lblInfoSourceAspectRatio"
        Me.lblInfoSourceAspectRatio.Size = New System.Drawing.Size(136, 13)
        Me.lblInfoSourceAspectRatio.TabIndex = 6
        Me.lblInfoSourceAspectRatio.Text = "Source Aspect Ratio"
        Me.lblInfoSourceAspectRatio.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSourceFrameRate
        '
        Me.txtSourceFrameRate.Location = New System.Drawing.Point(646, 166)
        Me.txtSourceFrameRate.Name = "txtSourceFrameRate"
        Me.txtSourceFrameRate.ReadOnly = True
        Me.txtSourceFrameRate.Size = New System.Drawing.Size(281, 20)
        Me.txtSourceFrameRate.TabIndex = 3
        '
        'lblInfoFrameRate
        '
        Me.lblInfoFrameRate.ForeColor = System.Drawing.Color.Black
        Me.lblInfoFrameRate.Location = New System.Drawing.Point(503, 169)
        Me.lblInfoFrameRate.Name = "lblInfoFrameRate"
        Me.lblInfoFrameRate.Size = New System.Drawing.Size(136, 13)
        Me.lblInfoFrameRate.TabIndex = 2
        Me.lblInfoFrameRate.Text = "Frame Rate"
        Me.lblInfoFrameRate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSourceResolution
        '
        Me.txtSourceResolution.Location = New System.Drawing.Point(646, 140)
        Me.txtSourceResolution.Name = "txtSourceResolution"
        Me.txtSourceResolution.ReadOnly = True
        Me.txtSourceResolution.Size = New System.Drawing.Size(281, 20)
        Me.txtSourceResolution.TabIndex = 1
        '
        'lblInfoResolution
        '
        Me.lblInfoResolution.ForeColor = System.Drawing.Color.Black
        Me.lblInfoResolution.Location = New System.Drawing.Point(503, 143)
        Me.lblInfoResolution.Name = "lblInfoResolution"
        Me.lblInfoResolution.Size = New System.Drawing.Size(136, 13)
        Me.lblInfoResolution.TabIndex = 0
        Me.lblInfoResolution.Text = "Resolution"
        Me.lblInfoResolution.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(137, 42)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(345, 20)
        Me.txtTitle.TabIndex = 13
        '
        'lblName
        '
        Me.lblName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblName.ForeColor = System.Drawing.Color.Black
        Me.lblName.Location = New System.Drawing.Point(27, 45)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(104, 13)
        Me.lblName.TabIndex = 12
        Me.lblName.Text = "Name"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkSharpen
        '
        Me.chkSharpen.AutoSize = True
        Me.chkSharpen.ForeColor = System.Drawing.Color.Black
        Me.chkSharpen.Location = New System.Drawing.Point(137, 169)
        Me.chkSharpen.Name = "chkSharpen"
        Me.chkSharpen.Size = New System.Drawing.Size(66, 17)
        Me.chkSharpen.TabIndex = 10
        Me.chkSharpen.Text = "Sharpen"
        Me.chkSharpen.UseVisualStyleBackColor = True
        '
        'chkDeinterlace
        '
        Me.chkDeinterlace.AutoSize = True
        Me.chkDeinterlace.ForeColor = System.Drawing.Color.Black
        Me.chkDeinterlace.Location = New System.Drawing.Point(137, 146)
        Me.chkDeinterlace.Name = "chkDeinterlace"
        Me.chkDeinterlace.Size = New System.Drawing.Size(110, 17)
        Me.chkDeinterlace.TabIndex = 4
        Me.chkDeinterlace.Text = "Deinterlace Blend"
        Me.chkDeinterlace.UseVisualStyleBackColor = True
        '
        'cboAspectRatio
        '
        Me.cboAspectRatio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAspectRatio.FormattingEnabled = True
        Me.cboAspectRatio.Location = New System.Drawing.Point(137, 68)
        Me.cboAspectRatio.Name = "cboAspectRatio"
        Me.cboAspectRatio.Size = New System.Drawing.Size(345, 21)
        Me.cboAspectRatio.TabIndex = 3
        '
        'lblAspectRatio
        '
        Me.lblAspectRatio.ForeColor = System.Drawing.Color.Black
        Me.lblAspectRatio.Location = New System.Drawing.Point(24, 71)
        Me.lblAspectRatio.Name = "lblAspectRatio"
        Me.lblAspectRatio.Size = New System.Drawing.Size(107, 13)
        Me.lblAspectRatio.TabIndex = 2
        Me.lblAspectRatio.Text = "Aspect Ratio"
        Me.lblAspectRatio.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pColor
        '
        Me.pColor.BackColor = System.Drawing.Color.White
        Me.pColor.Controls.Add(Me.LogPanel)
        Me.pColor.Controls.Add(Me.EnableLoggingCheckBox)
        Me.pColor.Controls.Add(Me.PreviewPanel)
        Me.pColor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pColor.Location = New System.Drawing.Point(159, 0)
        Me.pColor.Name = "pColor"
        Me.pColor.Size = New System.Drawing.Size(962, 642)
        Me.pColor.TabIndex = 19
        '
        'LogPanel
        '
        Me.LogPanel.Controls.Add(Me.chkRec601Fix)
        Me.LogPanel.Controls.Add(Me.tbRed)
        Me.LogPanel.Controls.Add(Me.lblBlue)
        Me.LogPanel.Controls.Add(Me.tbBlue)
        Me.LogPanel.Controls.Add(Me.EnableShadowCheckBox)
        Me.LogPanel.Controls.Add(Me.tbGreen)
        Me.LogPanel.Controls.Add(Me.SubtitleTextBox)
        Me.LogPanel.Controls.Add(Me.txtBlack)
        Me.LogPanel.Controls.Add(Me.DurationTrackBar)
        Me.LogPanel.Controls.Add(Me.lblGreen)
        Me.LogPanel.Controls.Add(Me.DurationValueLabel)
        Me.LogPanel.Controls.Add(Me.txtWhite)
        Me.LogPanel.Controls.Add(Me.TitleTextBox)
        Me.LogPanel.Controls.Add(Me.txtRed)
        Me.LogPanel.Controls.Add(Me.OpacityTrackBar)
        Me.LogPanel.Controls.Add(Me.lblRed)
        Me.LogPanel.Controls.Add(Me.OpacityValueLabel)
        Me.LogPanel.Controls.Add(Me.txtGreen)
        Me.LogPanel.Controls.Add(Me.cmdAuto)
        Me.LogPanel.Controls.Add(Me.tbWhite)
        Me.LogPanel.Controls.Add(Me.cmdAutoWhiteBalance)
        Me.LogPanel.Controls.Add(Me.txtBlue)
        Me.LogPanel.Controls.Add(Me.cmdReset)
        Me.LogPanel.Controls.Add(Me.lblWhiteStretch)
        Me.LogPanel.Controls.Add(Me.cmdRGBSet)
        Me.LogPanel.Controls.Add(Me.lblBlackStretch)
        Me.LogPanel.Controls.Add(Me.cmdYUVSet)
        Me.LogPanel.Controls.Add(Me.tbBlack)
        Me.LogPanel.Location = New System.Drawing.Point(3, 25)
        Me.LogPanel.Name = "pColorCorrection"
        Me.LogPanel.Size = New System.Drawing.Size(953, 235)
        Me.LogPanel.TabIndex = 119
        '
        'chkRec601Fix
        '
        Me.chkRec601Fix.AutoSize = True
        Me.chkRec601Fix.Location = New System.Drawing.Point(838, 181)
        Me.chkRec601Fix.Name = "chkRec601Fix"
        Me.chkRec601Fix.Size = New System.Drawing.Size(103, 17)
        Me.chkRec601Fix.TabIndex = 47
        Me.chkRec601Fix.Text = "Rec. 601 to 709"
        Me.chkRec601Fix.UseVisualStyleBackColor = True
        '
        'tbRed
        '
        Me.tbRed.AutoSize = False
        Me.tbRed.BackColor = System.Drawing.SystemColors.Window
        Me.tbRed.Location = New System.Drawing.Point(165, 10)
        Me.tbRed.Maximum = 255
        Me.tbRed.Minimum = -255
        Me.tbRed.Name = "tbRed"
        Me.tbRed.Size = New System.Drawing.Size(302, 34)
        Me.tbRed.TabIndex = 5
        Me.tbRed.TickFrequency = 10
        '
        'lblBlue
        '
        Me.lblBlue.ForeColor = System.Drawing.Color.Blue
        Me.lblBlue.Location = New System.Drawing.Point(18, 99)
        Me.lblBlue.Name = "lblBlue"
        Me.lblBlue.Size = New System.Drawing.Size(87, 13)
        Me.lblBlue.TabIndex = 8
        Me.lblBlue.Text = "Blue"
        Me.lblBlue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbBlue
        '
        Me.tbBlue.AutoSize = False
        Me.tbBlue.BackColor = System.Drawing.SystemColors.Window
        Me.tbBlue.Location = New System.Drawing.Point(165, 90)
        Me.tbBlue.Maximum = 255
        Me.tbBlue.Minimum = -255
        Me.tbBlue.Name = "tbBlue"
        Me.tbBlue.Size = New System.Drawing.Size(302, 34)
        Me.tbBlue.TabIndex = 9
        Me.tbBlue.TickFrequency = 10
        '
        'EnableShadowCheckBox
        '
        Me.EnableShadowCheckBox.AutoSize = True
        Me.EnableShadowCheckBox.Location = New System.Drawing.Point(643, 181)
        Me.EnableShadowCheckBox.Name = "chkPremultipliedAlpha"
        Me.EnableShadowCheckBox.Size = New System.Drawing.Size(115, 17)
        Me.EnableShadowCheckBox.TabIndex = 46
        Me.EnableShadowCheckBox.Text = "Premultiplied Alpha"
        Me.EnableShadowCheckBox.UseVisualStyleBackColor = True
        '
        'tbGreen
        '
        Me.tbGreen.AutoSize = False
        Me.tbGreen.BackColor = System.Drawing.SystemColors.Window
        Me.tbGreen.Location = New System.Drawing.Point(165, 50)
        Me.tbGreen.Maximum = 255
        Me.tbGreen.Minimum = -255
        Me.tbGreen.Name = "tbGreen"
        Me.tbGreen.Size = New System.Drawing.Size(302, 34)
        Me.tbGreen.TabIndex = 7
        Me.tbGreen.TickFrequency = 10
        '
        'SubtitleTextBox
        '
        Me.SubtitleTextBox.Location = New System.Drawing.Point(120, 136)
        Me.SubtitleTextBox.Name = "txtSaturation"
        Me.SubtitleTextBox.ReadOnly = True
        Me.SubtitleTextBox.Size = New System.Drawing.Size(39, 20)
        Me.SubtitleTextBox.TabIndex = 29
        '
        'txtBlack
        '
        Me.txtBlack.Location = New System.Drawing.Point(595, 22)
        Me.txtBlack.Name = "txtBlack"
        Me.txtBlack.ReadOnly = True
        Me.txtBlack.Size = New System.Drawing.Size(39, 20)
        Me.txtBlack.TabIndex = 10
        '
        'DurationTrackBar
        '
        Me.DurationTrackBar.AutoSize = False
        Me.DurationTrackBar.BackColor = System.Drawing.SystemColors.Window
        Me.DurationTrackBar.Location = New System.Drawing.Point(165, 130)
        Me.DurationTrackBar.Maximum = 1023
        Me.DurationTrackBar.Minimum = -255
        Me.DurationTrackBar.Name = "tbSaturation"
        Me.DurationTrackBar.Size = New System.Drawing.Size(302, 34)
        Me.DurationTrackBar.TabIndex = 28
        Me.DurationTrackBar.TickFrequency = 25
        '
        'lblGreen
        '
        Me.lblGreen.ForeColor = System.Drawing.Color.Green
        Me.lblGreen.Location = New System.Drawing.Point(19, 60)
        Me.lblGreen.Name = "lblGreen"
        Me.lblGreen.Size = New System.Drawing.Size(86, 13)
        Me.lblGreen.TabIndex = 6
        Me.lblGreen.Text = "Green"
        Me.lblGreen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DurationValueLabel
        '
        Me.DurationValueLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.DurationValueLabel.Location = New System.Drawing.Point(18, 139)
        Me.DurationValueLabel.Name = "lblSaturation"
        Me.DurationValueLabel.Size = New System.Drawing.Size(87, 13)
        Me.DurationValueLabel.TabIndex = 27
        Me.DurationValueLabel.Text = "Saturation"
        Me.DurationValueLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtWhite
        '
        Me.txtWhite.Location = New System.Drawing.Point(595, 62)
        Me.txtWhite.Name = "txtWhite"
        Me.txtWhite.ReadOnly = True
        Me.txtWhite.Size = New System.Drawing.Size(39, 20)
        Me.txtWhite.TabIndex = 11
        '
        'TitleTextBox
        '
        Me.TitleTextBox.Location = New System.Drawing.Point(598, 137)
        Me.TitleTextBox.Name = "txtAlpha"
        Me.TitleTextBox.ReadOnly = True
        Me.TitleTextBox.Size = New System.Drawing.Size(39, 20)
        Me.TitleTextBox.TabIndex = 26
        '
        'txtRed
        '
        Me.txtRed.Location = New System.Drawing.Point(120, 18)
        Me.txtRed.Name = "txtRed"
        Me.txtRed.ReadOnly = True
        Me.txtRed.Size = New System.Drawing.Size(39, 20)
        Me.txtRed.TabIndex = 12
        '
        'OpacityTrackBar
        '
        Me.OpacityTrackBar.AutoSize = False
        Me.OpacityTrackBar.BackColor = System.Drawing.SystemColors.Window
        Me.OpacityTrackBar.Location = New System.Drawing.Point(643, 131)
        Me.OpacityTrackBar.Maximum = 255
        Me.OpacityTrackBar.Name = "tbAlpha"
        Me.OpacityTrackBar.Size = New System.Drawing.Size(302, 34)
        Me.OpacityTrackBar.TabIndex = 25
        Me.OpacityTrackBar.TickFrequency = 10
        '
        'lblRed
        '
        Me.lblRed.ForeColor = System.Drawing.Color.Red
        Me.lblRed.Location = New System.Drawing.Point(19, 21)
        Me.lblRed.Name = "lblRed"
        Me.lblRed.Size = New System.Drawing.Size(86, 13)
        Me.lblRed.TabIndex = 4
        Me.lblRed.Text = "Red"
        Me.lblRed.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'OpacityValueLabel
        '
        Me.OpacityValueLabel.ForeColor = System.Drawing.Color.SlateGray
        Me.OpacityValueLabel.Location = New System.Drawing.Point(496, 140)
        Me.OpacityValueLabel.Name = "lblAlpha"
        Me.OpacityValueLabel.Size = New System.Drawing.Size(87, 13)
        Me.OpacityValueLabel.TabIndex = 24
        Me.OpacityValueLabel.Text = "Alpha"
        Me.OpacityValueLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtGreen
        '
        Me.txtGreen.Location = New System.Drawing.Point(120, 57)
        Me.txtGreen.Name = "txtGreen"
        Me.txtGreen.ReadOnly = True
        Me.txtGreen.Size = New System.Drawing.Size(39, 20)
        Me.txtGreen.TabIndex = 13
        '
        'cmdAuto
        '
        Me.cmdAuto.Location = New System.Drawing.Point(640, 93)
        Me.cmdAuto.Name = "cmdAuto"
        Me.cmdAuto.Size = New System.Drawing.Size(131, 26)
        Me.cmdAuto.TabIndex = 23
        Me.cmdAuto.Text = "Auto"
        Me.cmdAuto.UseVisualStyleBackColor = True
        '
        'tbWhite
        '
        Me.tbWhite.AutoSize = False
        Me.tbWhite.BackColor = System.Drawing.SystemColors.Window
        Me.tbWhite.Location = New System.Drawing.Point(640, 53)
        Me.tbWhite.Maximum = 255
        Me.tbWhite.Name = "tbWhite"
        Me.tbWhite.Size = New System.Drawing.Size(302, 34)
        Me.tbWhite.TabIndex = 3
        Me.tbWhite.TickFrequency = 5
        '
        'cmdAutoWhiteBalance
        '
        Me.cmdAutoWhiteBalance.Location = New System.Drawing.Point(165, 175)
        Me.cmdAutoWhiteBalance.Name = "cmdAutoWhiteBalance"
        Me.cmdAutoWhiteBalance.Size = New System.Drawing.Size(131, 27)
        Me.cmdAutoWhiteBalance.TabIndex = 22
        Me.cmdAutoWhiteBalance.Text = "Auto White Balance"
        Me.cmdAutoWhiteBalance.UseVisualStyleBackColor = True
        '
        'txtBlue
        '
        Me.txtBlue.Location = New System.Drawing.Point(120, 96)
        Me.txtBlue.Name = "txtBlue"
        Me.txtBlue.ReadOnly = True
        Me.txtBlue.Size = New System.Drawing.Size(39, 20)
        Me.txtBlue.TabIndex = 14
        '
        'cmdReset
        '
        Me.cmdReset.Location = New System.Drawing.Point(386, 175)
        Me.cmdReset.Name = "cmdReset"
        Me.cmdReset.Size = New System.Drawing.Size(81, 27)
        Me.cmdReset.TabIndex = 21
        Me.cmdReset.Text = "Reset"
        Me.cmdReset.UseVisualStyleBackColor = True
        '
        'lblWhiteStretch
        '
        Me.lblWhiteStretch.Location = New System.Drawing.Point(490, 65)
        Me.lblWhiteStretch.Name = "lblWhiteStretch"
        Me.lblWhiteStretch.Size = New System.Drawing.Size(99, 13)
        Me.lblWhiteStretch.TabIndex = 2
        Me.lblWhiteStretch.Text = "White Stretch"
        Me.lblWhiteStretch.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdRGBSet
        '
        Me.cmdRGBSet.Location = New System.Drawing.Point(826, 93)
        Me.cmdRGBSet.Name = "cmdRGBSet"
        Me.cmdRGBSet.Size = New System.Drawing.Size(55, 27)
        Me.cmdRGBSet.TabIndex = 20
        Me.cmdRGBSet.Text = "0-255"
        Me.cmdRGBSet.UseVisualStyleBackColor = True
        '
        'lblBlackStretch
        '
        Me.lblBlackStretch.Location = New System.Drawing.Point(491, 25)
        Me.lblBlackStretch.Name = "lblBlackStretch"
        Me.lblBlackStretch.Size = New System.Drawing.Size(98, 13)
        Me.lblBlackStretch.TabIndex = 0
        Me.lblBlackStretch.Text = "Black Stretch"
        Me.lblBlackStretch.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdYUVSet
        '
        Me.cmdYUVSet.Location = New System.Drawing.Point(887, 93)
        Me.cmdYUVSet.Name = "cmdYUVSet"
        Me.cmdYUVSet.Size = New System.Drawing.Size(55, 27)
        Me.cmdYUVSet.TabIndex = 19
        Me.cmdYUVSet.Text = "16-235"
        Me.cmdYUVSet.UseVisualStyleBackColor = True
        '
        'tbBlack
        '
        Me.tbBlack.AutoSize = False
        Me.tbBlack.BackColor = System.Drawing.SystemColors.Window
        Me.tbBlack.Location = New System.Drawing.Point(640, 13)
        Me.tbBlack.Maximum = 255
        Me.tbBlack.Name = "tbBlack"
        Me.tbBlack.Size = New System.Drawing.Size(302, 34)
        Me.tbBlack.TabIndex = 1
        Me.tbBlack.TickFrequency = 5
        '
        'EnableLoggingCheckBox
        '
        Me.EnableLoggingCheckBox.AutoSize = True
        Me.EnableLoggingCheckBox.Location = New System.Drawing.Point(6, 6)
        Me.EnableLoggingCheckBox.Name = "chkColorCorrectionSource"
        Me.EnableLoggingCheckBox.Size = New System.Drawing.Size(123, 17)
        Me.EnableLoggingCheckBox.TabIndex = 118
        Me.EnableLoggingCheckBox.Text = "Use Source Settings"
        Me.EnableLoggingCheckBox.UseVisualStyleBackColor = True
        Me.EnableLoggingCheckBox.Visible = False
        '
        'PreviewPanel
        '
        Me.PreviewPanel.Controls.Add(Me.ApplyButton)
        Me.PreviewPanel.Location = New System.Drawing.Point(479, 403)
        Me.PreviewPanel.Name = "pFooter"
        Me.PreviewPanel.Size = New System.Drawing.Size(461, 55)
        Me.PreviewPanel.TabIndex = 117
        Me.PreviewPanel.Visible = False
        '
        'pColorKey
        '
        Me.pColorKey.BackColor = System.Drawing.Color.White
        Me.pColorKey.Controls.Add(Me.FooterBarPanel)
        Me.pColorKey.Controls.Add(Me.OptionsGroupBox)
        Me.pColorKey.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pColorKey.Location = New System.Drawing.Point(159, 0)
        Me.pColorKey.Name = "pColorKey"
        Me.pColorKey.Size = New System.Drawing.Size(962, 642)
        Me.pColorKey.TabIndex = 20
        '
        'FooterBarPanel
        '
        Me.FooterBarPanel.Controls.Add(Me.chkColorKey)
        Me.FooterBarPanel.Controls.Add(Me.pctColorKey)
        Me.FooterBarPanel.Controls.Add(Me.cmdSelectColorKey)
        Me.FooterBarPanel.Controls.Add(Me.cmdAutoSelect)
        Me.FooterBarPanel.Controls.Add(Me.gTolerance)
        Me.FooterBarPanel.Location = New System.Drawing.Point(6, 27)
        Me.FooterBarPanel.Name = "pChromaKey"
        Me.FooterBarPanel.Size = New System.Drawing.Size(951, 210)
        Me.FooterBarPanel.TabIndex = 120
        '
        'chkColorKey
        '
        Me.chkColorKey.AutoSize = True
        Me.chkColorKey.Location = New System.Drawing.Point(15, 8)
        Me.chkColorKey.Name = "chkColorKey"
        Me.chkColorKey.Size = New System.Drawing.Size(77, 17)
        Me.chkColorKey.TabIndex = 18
        Me.chkColorKey.Text = "Colour Key"
        Me.chkColorKey.UseVisualStyleBackColor = True
        '
        'pctColorKey
        '
        Me.pctColorKey.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctColorKey.Location = New System.Drawing.Point(113, 1)
        Me.pctColorKey.Name = "pctColorKey"
        Me.pctColorKey.Size = New System.Drawing.Size(32, 32)
        Me.pctColorKey.TabIndex = 16
        Me.pctColorKey.TabStop = False
        '
        'cmdSelectColorKey
        '
        Me.cmdSelectColorKey.Image = CType(resources.GetObject("cmdSelectColorKey.Image"), System.Drawing.Image)
        Me.cmdSelectColorKey.Location = New System.Drawing.Point(195, 1)
        Me.cmdSelectColorKey.Name = "cmdSelectColorKey"
        Me.cmdSelectColorKey.Size = New System.Drawing.Size(32, 32)
        Me.cmdSelectColorKey.TabIndex = 17
        Me.cmdSelectColorKey.UseVisualStyleBackColor = True
        '
        'cmdAutoSelect
        '
        Me.cmdAutoSelect.Image = CType(resources.GetObject("cmdAutoSelect.Image"), System.Drawing.Image)
        Me.cmdAutoSelect.Location = New System.Drawing.Point(158, 1)
        Me.cmdAutoSelect.Name = "cmdAutoSelect"
        Me.cmdAutoSelect.Size = New System.Drawing.Size(32, 32)
        Me.cmdAutoSelect.TabIndex = 20
        Me.cmdAutoSelect.UseVisualStyleBackColor = True
        '
        'gTolerance
        '
        Me.gTolerance.Controls.Add(Me.cmdAutoGreenScreen3)
        Me.gTolerance.Controls.Add(Me.cmdAutoGreenScreen2)
        Me.gTolerance.Controls.Add(Me.Label1)
        Me.gTolerance.Controls.Add(Me.PresetComboBox)
        Me.gTolerance.Controls.Add(Me.tGreenFilterTransparencyThreshold)
        Me.gTolerance.Controls.Add(Me.chkAntiAliasing)
        Me.gTolerance.Controls.Add(Me.chkGreenFilter)
        Me.gTolerance.Controls.Add(Me.cmdResetTolerance)
        Me.gTolerance.Controls.Add(Me.cmdAutoGreenScreen)
        Me.gTolerance.Controls.Add(Me.tGreenScreen)
        Me.gTolerance.Controls.Add(Me.lblChromaKey)
        Me.gTolerance.Controls.Add(Me.tToleranceB)
        Me.gTolerance.Controls.Add(Me.tToleranceG)
        Me.gTolerance.Controls.Add(Me.tToleranceR)
        Me.gTolerance.Controls.Add(Me.lblRedKey)
        Me.gTolerance.Controls.Add(Me.lblBlueKey)
        Me.gTolerance.Controls.Add(Me.lblGreenKey)
        Me.gTolerance.Enabled = False
        Me.gTolerance.Location = New System.Drawing.Point(7, 35)
        Me.gTolerance.Name = "gTolerance"
        Me.gTolerance.Size = New System.Drawing.Size(937, 171)
        Me.gTolerance.TabIndex = 19
        Me.gTolerance.TabStop = False
        '
        'cmdAutoGreenScreen3
        '
        Me.cmdAutoGreenScreen3.Location = New System.Drawing.Point(244, 131)
        Me.cmdAutoGreenScreen3.Name = "cmdAutoGreenScreen3"
        Me.cmdAutoGreenScreen3.Size = New System.Drawing.Size(36, 27)
        Me.cmdAutoGreenScreen3.TabIndex = 28
        Me.cmdAutoGreenScreen3.Text = "3"
        Me.cmdAutoGreenScreen3.UseVisualStyleBackColor = True
        '
        'cmdAutoGreenScreen2
        '
        Me.cmdAutoGreenScreen2.Location = New System.Drawing.Point(202, 131)
        Me.cmdAutoGreenScreen2.Name = "cmdAutoGreenScreen2"
        Me.cmdAutoGreenScreen2.Size = New System.Drawing.Size(36, 27)
        Me.cmdAutoGreenScreen2.TabIndex = 27
        Me.cmdAutoGreenScreen2.Text = "2"
        Me.cmdAutoGreenScreen2.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(6, 138)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(148, 13)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = "Auto Chroma Key Presets"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PresetComboBox
        '
        Me.PresetComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PresetComboBox.FormattingEnabled = True
        Me.PresetComboBox.Location = New System.Drawing.Point(252, 97)
        Me.PresetComboBox.Name = "cboAAFilter"
        Me.PresetComboBox.Size = New System.Drawing.Size(121, 21)
        Me.PresetComboBox.TabIndex = 25
        '
        'tGreenFilterTransparencyThreshold
        '
        Me.tGreenFilterTransparencyThreshold.AutoSize = False
        Me.tGreenFilterTransparencyThreshold.BackColor = System.Drawing.SystemColors.Window
        Me.tGreenFilterTransparencyThreshold.Location = New System.Drawing.Point(160, 53)
        Me.tGreenFilterTransparencyThreshold.Maximum = 255
        Me.tGreenFilterTransparencyThreshold.Name = "tGreenFilterTransparencyThreshold"
        Me.tGreenFilterTransparencyThreshold.Size = New System.Drawing.Size(289, 34)
        Me.tGreenFilterTransparencyThreshold.TabIndex = 13
        Me.tGreenFilterTransparencyThreshold.TickFrequency = 5
        '
        'chkAntiAliasing
        '
        Me.chkAntiAliasing.AutoSize = True
        Me.chkAntiAliasing.Location = New System.Drawing.Point(160, 99)
        Me.chkAntiAliasing.Name = "chkAntiAliasing"
        Me.chkAntiAliasing.Size = New System.Drawing.Size(83, 17)
        Me.chkAntiAliasing.TabIndex = 24
        Me.chkAntiAliasing.Text = "Anti Aliasing"
        Me.chkAntiAliasing.UseVisualStyleBackColor = True
        '
        'chkGreenFilter
        '
        Me.chkGreenFilter.AutoSize = True
        Me.chkGreenFilter.ForeColor = System.Drawing.Color.Black
        Me.chkGreenFilter.Location = New System.Drawing.Point(43, 53)
        Me.chkGreenFilter.Name = "chkGreenFilter"
        Me.chkGreenFilter.Size = New System.Drawing.Size(108, 17)
        Me.chkGreenFilter.TabIndex = 23
        Me.chkGreenFilter.Text = "Chroma Key Filter"
        Me.chkGreenFilter.UseVisualStyleBackColor = True
        '
        'cmdResetTolerance
        '
        Me.cmdResetTolerance.Location = New System.Drawing.Point(361, 131)
        Me.cmdResetTolerance.Name = "cmdResetTolerance"
        Me.cmdResetTolerance.Size = New System.Drawing.Size(87, 27)
        Me.cmdResetTolerance.TabIndex = 22
        Me.cmdResetTolerance.Text = "Reset"
        Me.cmdResetTolerance.UseVisualStyleBackColor = True
        '
        'cmdAutoGreenScreen
        '
        Me.cmdAutoGreenScreen.Location = New System.Drawing.Point(160, 131)
        Me.cmdAutoGreenScreen.Name = "cmdAutoGreenScreen"
        Me.cmdAutoGreenScreen.Size = New System.Drawing.Size(36, 27)
        Me.cmdAutoGreenScreen.TabIndex = 13
        Me.cmdAutoGreenScreen.Text = "1"
        Me.cmdAutoGreenScreen.UseVisualStyleBackColor = True
        '
        'tGreenScreen
        '
        Me.tGreenScreen.AutoSize = False
        Me.tGreenScreen.BackColor = System.Drawing.SystemColors.Window
        Me.tGreenScreen.Location = New System.Drawing.Point(160, 13)
        Me.tGreenScreen.Maximum = 64
        Me.tGreenScreen.Name = "tGreenScreen"
        Me.tGreenScreen.Size = New System.Drawing.Size(289, 34)
        Me.tGreenScreen.TabIndex = 12
        Me.tGreenScreen.TickFrequency = 4
        '
        'lblChromaKey
        '
        Me.lblChromaKey.ForeColor = System.Drawing.Color.Black
        Me.lblChromaKey.Location = New System.Drawing.Point(47, 23)
        Me.lblChromaKey.Name = "lblChromaKey"
        Me.lblChromaKey.Size = New System.Drawing.Size(107, 13)
        Me.lblChromaKey.TabIndex = 11
        Me.lblChromaKey.Text = "Chroma Key"
        Me.lblChromaKey.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tToleranceB
        '
        Me.tToleranceB.AutoSize = False
        Me.tToleranceB.BackColor = System.Drawing.SystemColors.Window
        Me.tToleranceB.Location = New System.Drawing.Point(571, 93)
        Me.tToleranceB.Maximum = 255
        Me.tToleranceB.Name = "tToleranceB"
        Me.tToleranceB.Size = New System.Drawing.Size(289, 34)
        Me.tToleranceB.TabIndex = 10
        Me.tToleranceB.TickFrequency = 5
        '
        'tToleranceG
        '
        Me.tToleranceG.AutoSize = False
        Me.tToleranceG.BackColor = System.Drawing.SystemColors.Window
        Me.tToleranceG.Location = New System.Drawing.Point(571, 53)
        Me.tToleranceG.Maximum = 255
        Me.tToleranceG.Name = "tToleranceG"
        Me.tToleranceG.Size = New System.Drawing.Size(289, 34)
        Me.tToleranceG.TabIndex = 9
        Me.tToleranceG.TickFrequency = 5
        '
        'tToleranceR
        '
        Me.tToleranceR.AutoSize = False
        Me.tToleranceR.BackColor = System.Drawing.SystemColors.Window
        Me.tToleranceR.Location = New System.Drawing.Point(571, 13)
        Me.tToleranceR.Maximum = 255
        Me.tToleranceR.Name = "tToleranceR"
        Me.tToleranceR.Size = New System.Drawing.Size(289, 34)
        Me.tToleranceR.TabIndex = 6
        Me.tToleranceR.TickFrequency = 5
        '
        'lblRedKey
        '
        Me.lblRedKey.ForeColor = System.Drawing.Color.Red
        Me.lblRedKey.Location = New System.Drawing.Point(455, 22)
        Me.lblRedKey.Name = "lblRedKey"
        Me.lblRedKey.Size = New System.Drawing.Size(110, 13)
        Me.lblRedKey.TabIndex = 4
        Me.lblRedKey.Text = "Red"
        Me.lblRedKey.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblBlueKey
        '
        Me.lblBlueKey.ForeColor = System.Drawing.Color.Blue
        Me.lblBlueKey.Location = New System.Drawing.Point(454, 100)
        Me.lblBlueKey.Name = "lblBlueKey"
        Me.lblBlueKey.Size = New System.Drawing.Size(111, 13)
        Me.lblBlueKey.TabIndex = 8
        Me.lblBlueKey.Text = "Blue"
        Me.lblBlueKey.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblGreenKey
        '
        Me.lblGreenKey.ForeColor = System.Drawing.Color.Green
        Me.lblGreenKey.Location = New System.Drawing.Point(446, 61)
        Me.lblGreenKey.Name = "lblGreenKey"
        Me.lblGreenKey.Size = New System.Drawing.Size(119, 13)
        Me.lblGreenKey.TabIndex = 6
        Me.lblGreenKey.Text = "Green"
        Me.lblGreenKey.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'OptionsGroupBox
        '
        Me.OptionsGroupBox.Controls.Add(Me.VolumeTrackBar)
        Me.OptionsGroupBox.Controls.Add(Me.ThemeComboBox)
        Me.OptionsGroupBox.Controls.Add(Me.StatusLabel)
        Me.OptionsGroupBox.Controls.Add(Me.VolumeLabel)
        Me.OptionsGroupBox.Location = New System.Drawing.Point(12, 236)
        Me.OptionsGroupBox.Name = "gLuma"
        Me.OptionsGroupBox.Size = New System.Drawing.Size(936, 89)
        Me.OptionsGroupBox.TabIndex = 28
        Me.OptionsGroupBox.TabStop = False
        '
        'VolumeTrackBar
        '
        Me.VolumeTrackBar.AutoSize = False
        Me.VolumeTrackBar.BackColor = System.Drawing.SystemColors.Window
        Me.VolumeTrackBar.Location = New System.Drawing.Point(131, 13)
        Me.VolumeTrackBar.Maximum = 255
        Me.VolumeTrackBar.Name = "tLumaKey"
        Me.VolumeTrackBar.Size = New System.Drawing.Size(289, 34)
        Me.VolumeTrackBar.TabIndex = 24
        Me.VolumeTrackBar.TickFrequency = 5
        '
        'ThemeComboBox
        '
        Me.ThemeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ThemeComboBox.FormattingEnabled = True
        Me.ThemeComboBox.Location = New System.Drawing.Point(140, 54)
        Me.ThemeComboBox.Name = "cboKeyFill"
        Me.ThemeComboBox.Size = New System.Drawing.Size(272, 21)
        Me.ThemeComboBox.TabIndex = 27
        '
        'StatusLabel
        '
        Me.StatusLabel.ForeColor = System.Drawing.Color.Black
        Me.StatusLabel.Location = New System.Drawing.Point(18, 17)
        Me.StatusLabel.Name = "lblLumaKey"
        Me.StatusLabel.Size = New System.Drawing.Size(107, 13)
        Me.StatusLabel.TabIndex = 25
        Me.StatusLabel.Text = "Luma Key"
        Me.StatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'VolumeLabel
        '
        Me.VolumeLabel.ForeColor = System.Drawing.Color.Black
        Me.VolumeLabel.Location = New System.Drawing.Point(19, 58)
        Me.VolumeLabel.Name = "lblKeyFill"
        Me.VolumeLabel.Size = New System.Drawing.Size(107, 13)
        Me.VolumeLabel.TabIndex = 26
        Me.VolumeLabel.Text = "Key/Fill Input"
        Me.VolumeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MultiViewList
        '
        Me.MultiViewList.HideSelection = False
        Me.MultiViewList.Location = New System.Drawing.Point(405, 3)
        Me.MultiViewList.MultiSelect = False
        Me.MultiViewList.Name = "lstMultiView"
        Me.MultiViewList.Size = New System.Drawing.Size(551, 231)
        Me.MultiViewList.TabIndex = 18
        Me.MultiViewList.TileSize = New System.Drawing.Size(165, 110)
        Me.MultiViewList.UseCompatibleStateImageBehavior = False
        Me.MultiViewList.View = System.Windows.Forms.View.Tile
        '
        'EnableOutlineCheckBox
        '
        Me.EnableOutlineCheckBox.AutoSize = True
        Me.EnableOutlineCheckBox.ForeColor = System.Drawing.Color.Black
        Me.EnableOutlineCheckBox.Location = New System.Drawing.Point(490, 40)
        Me.EnableOutlineCheckBox.Name = "chkEnableCrop"
        Me.EnableOutlineCheckBox.Size = New System.Drawing.Size(68, 17)
        Me.EnableOutlineCheckBox.TabIndex = 44
        Me.EnableOutlineCheckBox.Text = "Cropping"
        Me.EnableOutlineCheckBox.UseVisualStyleBackColor = True
        '
        'cboPosition
        '
        Me.cboPosition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPosition.FormattingEnabled = True
        Me.cboPosition.Items.AddRange(New Object() {"Main", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cboPosition.Location = New System.Drawing.Point(6, 5)
        Me.cboPosition.Name = "cboPosition"
        Me.cboPosition.Size = New System.Drawing.Size(258, 21)
        Me.cboPosition.TabIndex = 2
        '
        'pCrop
        '
        Me.pCrop.Controls.Add(Me.txtCropY2)
        Me.pCrop.Controls.Add(Me.txtCropX2)
        Me.pCrop.Controls.Add(Me.txtCropY1)
        Me.pCrop.Controls.Add(Me.txtCropX1)
        Me.pCrop.Controls.Add(Me.tCropY2)
        Me.pCrop.Controls.Add(Me.tCropX2)
        Me.pCrop.Controls.Add(Me.tCropY1)
        Me.pCrop.Controls.Add(Me.tCropX1)
        Me.pCrop.Controls.Add(Me.lblCropX1)
        Me.pCrop.Controls.Add(Me.lblCropY1)
        Me.pCrop.Controls.Add(Me.lblCropX2)
        Me.pCrop.Controls.Add(Me.lblCropY2)
        Me.pCrop.ForeColor = System.Drawing.Color.Black
        Me.pCrop.Location = New System.Drawing.Point(562, 38)
        Me.pCrop.Name = "pCrop"
        Me.pCrop.Size = New System.Drawing.Size(382, 171)
        Me.pCrop.TabIndex = 43
        '
        'txtCropY2
        '
        Me.txtCropY2.Location = New System.Drawing.Point(328, 128)
        Me.txtCropY2.Name = "txtCropY2"
        Me.txtCropY2.Size = New System.Drawing.Size(43, 20)
        Me.txtCropY2.TabIndex = 35
        Me.txtCropY2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtCropX2
        '
        Me.txtCropX2.Location = New System.Drawing.Point(328, 88)
        Me.txtCropX2.Name = "txtCropX2"
        Me.txtCropX2.Size = New System.Drawing.Size(43, 20)
        Me.txtCropX2.TabIndex = 34
        Me.txtCropX2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtCropY1
        '
        Me.txtCropY1.Location = New System.Drawing.Point(328, 48)
        Me.txtCropY1.Name = "txtCropY1"
        Me.txtCropY1.Size = New System.Drawing.Size(43, 20)
        Me.txtCropY1.TabIndex = 33
        Me.txtCropY1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtCropX1
        '
        Me.txtCropX1.Location = New System.Drawing.Point(328, 8)
        Me.txtCropX1.Name = "txtCropX1"
        Me.txtCropX1.Size = New System.Drawing.Size(43, 20)
        Me.txtCropX1.TabIndex = 32
        Me.txtCropX1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tCropY2
        '
        Me.tCropY2.BackColor = System.Drawing.SystemColors.Window
        Me.tCropY2.Location = New System.Drawing.Point(80, 123)
        Me.tCropY2.Maximum = calneRel.frmInputSettings.DefaultTimeout
        Me.tCropY2.Name = "tCropY2"
        Me.tCropY2.Size = New System.Drawing.Size(242, 45)
        Me.tCropY2.TabIndex = 30
        Me.tCropY2.TickFrequency = 250
        Me.tCropY2.Value = calneRel.frmInputSettings.DefaultTimeout
        '
        'tCropX2
        '
        Me.tCropX2.BackColor = System.Drawing.SystemColors.Window
        Me.tCropX2.Location = New System.Drawing.Point(80, 83)
        Me.tCropX2.Maximum = calneRel.frmInputSettings.DefaultTimeout
        Me.tCropX2.Name = "tCropX2"
        Me.tCropX2.Size = New System.Drawing.Size(242, 45)
        Me.tCropX2.TabIndex = 28
        Me.tCropX2.TickFrequency = 250
        Me.tCropX2.Value = calneRel.frmInputSettings.DefaultTimeout
        '
        'tCropY1
        '
        Me.tCropY1.BackColor = System.Drawing.SystemColors.Window
        Me.tCropY1.Location = New System.Drawing.Point(80, 43)
        Me.tCropY1.Maximum = calneRel.frmInputSettings.DefaultTimeout
        Me.tCropY1.Name = "tCropY1"
        Me.tCropY1.Size = New System.Drawing.Size(242, 45)
        Me.tCropY1.TabIndex = 26
        Me.tCropY1.TickFrequency = 250
        '
        'tCropX1
        '
        Me.tCropX1.BackColor = System.Drawing.SystemColors.Window
        Me.tCropX1.Location = New System.Drawing.Point(80, 3)
        Me.tCropX1.Maximum = calneRel.frmInputSettings.DefaultTimeout
        Me.tCropX1.Name = "tCropX1"
        Me.tCropX1.Size = New System.Drawing.Size(242, 45)
        Me.tCropX1.TabIndex = 24
        Me.tCropX1.TickFrequency = 250
        '
        'lblCropX1
        '
        Me.lblCropX1.AutoSize = True
        Me.lblCropX1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCropX1.ForeColor = System.Drawing.Color.Black
        Me.lblCropX1.Location = New System.Drawing.Point(24, 7)
        Me.lblCropX1.Name = "lblCropX1"
        Me.lblCropX1.Size = New System.Drawing.Size(56, 13)
        Me.lblCropX1.TabIndex = 25
        Me.lblCropX1.Text = "Crop X1:"
        Me.lblCropX1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCropY1
        '
        Me.lblCropY1.AutoSize = True
        Me.lblCropY1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCropY1.ForeColor = System.Drawing.Color.Black
        Me.lblCropY1.Location = New System.Drawing.Point(24, 47)
        Me.lblCropY1.Name = "lblCropY1"
        Me.lblCropY1.Size = New System.Drawing.Size(56, 13)
        Me.lblCropY1.TabIndex = 27
        Me.lblCropY1.Text = "Crop Y1:"
        Me.lblCropY1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCropX2
        '
        Me.lblCropX2.AutoSize = True
        Me.lblCropX2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCropX2.ForeColor = System.Drawing.Color.Black
        Me.lblCropX2.Location = New System.Drawing.Point(24, 87)
        Me.lblCropX2.Name = "lblCropX2"
        Me.lblCropX2.Size = New System.Drawing.Size(56, 13)
        Me.lblCropX2.TabIndex = 29
        Me.lblCropX2.Text = "Crop X2:"
        Me.lblCropX2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCropY2
        '
        Me.lblCropY2.AutoSize = True
        Me.lblCropY2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCropY2.ForeColor = System.Drawing.Color.Black
        Me.lblCropY2.Location = New System.Drawing.Point(24, 127)
        Me.lblCropY2.Name = "lblCropY2"
        Me.lblCropY2.Size = New System.Drawing.Size(56, 13)
        Me.lblCropY2.TabIndex = 31
        Me.lblCropY2.Text = "Crop Y2:"
        Me.lblCropY2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdResetPosition
        '
        Me.cmdResetPosition.Location = New System.Drawing.Point(783, 260)
        Me.cmdResetPosition.Name = "cmdResetPosition"
        Me.cmdResetPosition.Size = New System.Drawing.Size(162, 34)
        Me.cmdResetPosition.TabIndex = 23
        Me.cmdResetPosition.Text = "Reset All"
        Me.cmdResetPosition.UseVisualStyleBackColor = True
        '
        'SubtitleLabel
        '
        Me.SubtitleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SubtitleLabel.ForeColor = System.Drawing.Color.Blue
        Me.SubtitleLabel.Location = New System.Drawing.Point(120, 103)
        Me.SubtitleLabel.Name = "lblTallyStatus"
        Me.SubtitleLabel.Size = New System.Drawing.Size(273, 17)
        Me.SubtitleLabel.TabIndex = 5
        Me.SubtitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TitleLabel
        '
        Me.TitleLabel.ForeColor = System.Drawing.Color.Black
        Me.TitleLabel.Location = New System.Drawing.Point(12, 103)
        Me.TitleLabel.Name = "lblTallyStatusLabel"
        Me.TitleLabel.Size = New System.Drawing.Size(102, 17)
        Me.TitleLabel.TabIndex = 4
        Me.TitleLabel.Text = "Status"
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboTallyNumber
        '
        Me.cboTallyNumber.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTallyNumber.FormattingEnabled = True
        Me.cboTallyNumber.Location = New System.Drawing.Point(120, 72)
        Me.cboTallyNumber.Name = "cboTallyNumber"
        Me.cboTallyNumber.Size = New System.Drawing.Size(273, 21)
        Me.cboTallyNumber.TabIndex = 3
        '
        'lblTallyNumber
        '
        Me.lblTallyNumber.ForeColor = System.Drawing.Color.Black
        Me.lblTallyNumber.Location = New System.Drawing.Point(6, 75)
        Me.lblTallyNumber.Name = "lblTallyNumber"
        Me.lblTallyNumber.Size = New System.Drawing.Size(108, 13)
        Me.lblTallyNumber.TabIndex = 2
        Me.lblTallyNumber.Text = "Tally Number"
        Me.lblTallyNumber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboCOMPort
        '
        Me.cboCOMPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCOMPort.FormattingEnabled = True
        Me.cboCOMPort.Location = New System.Drawing.Point(120, 45)
        Me.cboCOMPort.Name = "cboCOMPort"
        Me.cboCOMPort.Size = New System.Drawing.Size(273, 21)
        Me.cboCOMPort.TabIndex = 1
        '
        'lblComPort
        '
        Me.lblComPort.ForeColor = System.Drawing.Color.Black
        Me.lblComPort.Location = New System.Drawing.Point(9, 48)
        Me.lblComPort.Name = "lblComPort"
        Me.lblComPort.Size = New System.Drawing.Size(105, 13)
        Me.lblComPort.TabIndex = 0
        Me.lblComPort.Text = "COM Port"
        Me.lblComPort.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lstFilters
        '
        Me.lstFilters.FormattingEnabled = True
        Me.lstFilters.Location = New System.Drawing.Point(16, 102)
        Me.lstFilters.Name = "lstFilters"
        Me.lstFilters.Size = New System.Drawing.Size(739, 134)
        Me.lstFilters.TabIndex = 12
        '
        'RefreshTimer
        '
        Me.RefreshTimer.Interval = 500
        '
        'HeaderPanel
        '
        Me.HeaderPanel.BackColor = System.Drawing.Color.White
        Me.HeaderPanel.Controls.Add(Me.ThemeLabel)
        Me.HeaderPanel.Controls.Add(Me.HostTextBox)
        Me.HeaderPanel.Controls.Add(Me.LanguageComboBox)
        Me.HeaderPanel.Controls.Add(Me.LanguageLabel)
        Me.HeaderPanel.Controls.Add(Me.SidePanel)
        Me.HeaderPanel.Controls.Add(Me.ButtonFlowPanel)
        Me.HeaderPanel.Controls.Add(Me.NameLabel)
        Me.HeaderPanel.Controls.Add(Me.ResetButton)
        Me.HeaderPanel.Controls.Add(Me.BrowseButton)
        Me.HeaderPanel.Controls.Add(Me.ShowBorderCheckBox)
        Me.HeaderPanel.Controls.Add(Me.lblName)
        Me.HeaderPanel.Controls.Add(Me.AutoSizeCheckBox)
        Me.HeaderPanel.Controls.Add(Me.lblAspectRatio)
        Me.HeaderPanel.Controls.Add(Me.chkPausePreview)
        Me.HeaderPanel.Controls.Add(Me.cboAspectRatio)
        Me.HeaderPanel.Controls.Add(Me.chkRestart)
        Me.HeaderPanel.Controls.Add(Me.chkDeinterlace)
        Me.HeaderPanel.Controls.Add(Me.chkAutoMixAudio)
        Me.HeaderPanel.Controls.Add(Me.chkSharpen)
        Me.HeaderPanel.Controls.Add(Me.txtTitle)
        Me.HeaderPanel.Controls.Add(Me.lblInfoResolution)
        Me.HeaderPanel.Controls.Add(Me.txtSourceAspectRatio)
        Me.HeaderPanel.Controls.Add(Me.txtSourceResolution)
        Me.HeaderPanel.Controls.Add(Me.lblInfoSourceAspectRatio)
        Me.HeaderPanel.Controls.Add(Me.lblInfoFrameRate)
        Me.HeaderPanel.Controls.Add(Me.txtSourceFrameRate)
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderPanel.Location = New System.Drawing.Point(159, 0)
        Me.HeaderPanel.Name = "pGeneral"
        Me.HeaderPanel.Size = New System.Drawing.Size(962, 642)
        Me.HeaderPanel.TabIndex = 112
        '
        'ThemeLabel
        '
        Me.ThemeLabel.ForeColor = System.Drawing.Color.Black
        Me.ThemeLabel.Location = New System.Drawing.Point(504, 196)
        Me.ThemeLabel.Name = "lblInfoDeinterlacing"
        Me.ThemeLabel.Size = New System.Drawing.Size(136, 13)
        Me.ThemeLabel.TabIndex = 52
        Me.ThemeLabel.Text = "Deinterlacing"
        Me.ThemeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'HostTextBox
        '
        Me.HostTextBox.Location = New System.Drawing.Point(647, 193)
        Me.HostTextBox.Name = "txtSourceDeinterlacing"
        Me.HostTextBox.ReadOnly = True
        Me.HostTextBox.Size = New System.Drawing.Size(281, 20)
        Me.HostTextBox.TabIndex = 53
        '
        'LanguageComboBox
        '
        Me.LanguageComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LanguageComboBox.FormattingEnabled = True
        Me.LanguageComboBox.Location = New System.Drawing.Point(646, 41)
        Me.LanguageComboBox.Name = "cboClickAction"
        Me.LanguageComboBox.Size = New System.Drawing.Size(282, 21)
        Me.LanguageComboBox.TabIndex = 51
        '
        'LanguageLabel
        '
        Me.LanguageLabel.ForeColor = System.Drawing.Color.Black
        Me.LanguageLabel.Location = New System.Drawing.Point(503, 47)
        Me.LanguageLabel.Name = "lblClickAction"
        Me.LanguageLabel.Size = New System.Drawing.Size(136, 13)
        Me.LanguageLabel.TabIndex = 50
        Me.LanguageLabel.Text = "Mouse Click Action"
        Me.LanguageLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SidePanel
        '
        Me.SidePanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.SidePanel.Controls.Add(Me.HelpButton)
        Me.SidePanel.Controls.Add(Me.VersionLabel)
        Me.SidePanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SidePanel.Location = New System.Drawing.Point(0, 0)
        Me.SidePanel.Name = "pSource"
        Me.SidePanel.Size = New System.Drawing.Size(962, 36)
        Me.SidePanel.TabIndex = 49
        '
        'VersionLabel
        '
        Me.VersionLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.VersionLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.VersionLabel.ForeColor = System.Drawing.Color.White
        Me.VersionLabel.Location = New System.Drawing.Point(0, 0)
        Me.VersionLabel.Name = "lblSource"
        Me.VersionLabel.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.VersionLabel.Size = New System.Drawing.Size(513, 36)
        Me.VersionLabel.TabIndex = 0
        Me.VersionLabel.Text = "Blank"
        Me.VersionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonFlowPanel
        '
        Me.ButtonFlowPanel.Location = New System.Drawing.Point(137, 99)
        Me.ButtonFlowPanel.Name = "pCategory"
        Me.ButtonFlowPanel.Size = New System.Drawing.Size(345, 38)
        Me.ButtonFlowPanel.TabIndex = 48
        '
        'NameLabel
        '
        Me.NameLabel.ForeColor = System.Drawing.Color.Black
        Me.NameLabel.Location = New System.Drawing.Point(24, 103)
        Me.NameLabel.Name = "lblCategory"
        Me.NameLabel.Size = New System.Drawing.Size(107, 13)
        Me.NameLabel.TabIndex = 47
        Me.NameLabel.Text = "Category"
        Me.NameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ResetButton
        '
        Me.ResetButton.Location = New System.Drawing.Point(646, 222)
        Me.ResetButton.Name = "cmdAudioSettings"
        Me.ResetButton.Size = New System.Drawing.Size(280, 35)
        Me.ResetButton.TabIndex = 46
        Me.ResetButton.Text = "Audio Settings"
        Me.ResetButton.UseVisualStyleBackColor = True
        '
        'BrowseButton
        '
        Me.BrowseButton.Location = New System.Drawing.Point(646, 266)
        Me.BrowseButton.Name = "cmdCreateVirtualInput"
        Me.BrowseButton.Size = New System.Drawing.Size(280, 35)
        Me.BrowseButton.TabIndex = 45
        Me.BrowseButton.Text = "Create Virtual Input"
        Me.BrowseButton.UseVisualStyleBackColor = True
        '
        'FooterPanel
        '
        Me.FooterPanel.Controls.Add(Me.cmdExportMultiView)
        Me.FooterPanel.Controls.Add(Me.cmdImportMultiView)
        Me.FooterPanel.Controls.Add(Me.pOverlays)
        Me.FooterPanel.Controls.Add(Me.OkButton)
        Me.FooterPanel.Controls.Add(Me.CancelButton)
        Me.FooterPanel.Controls.Add(Me.MultiViewList)
        Me.FooterPanel.Controls.Add(Me.MainZoomPreview)
        Me.FooterPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FooterPanel.Location = New System.Drawing.Point(159, 0)
        Me.FooterPanel.Name = "pMultiView"
        Me.FooterPanel.Size = New System.Drawing.Size(962, 642)
        Me.FooterPanel.TabIndex = 113
        '
        'pOverlays
        '
        Me.pOverlays.AutoScroll = True
        Me.pOverlays.Location = New System.Drawing.Point(3, 3)
        Me.pOverlays.Name = "pOverlays"
        Me.pOverlays.Size = New System.Drawing.Size(396, 280)
        Me.pOverlays.TabIndex = 124
        '
        'RightPanel
        '
        Me.RightPanel.BackColor = System.Drawing.Color.White
        Me.RightPanel.Controls.Add(Me.pBorder)
        Me.RightPanel.Controls.Add(Me.chkEnableBorder)
        Me.RightPanel.Controls.Add(Me.PrimaryColor)
        Me.RightPanel.Controls.Add(Me.EnableOutlineCheckBox)
        Me.RightPanel.Controls.Add(Me.pCrop)
        Me.RightPanel.Controls.Add(Me.cmdResetPosition)
        Me.RightPanel.Controls.Add(Me.cboPosition)
        Me.RightPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RightPanel.Location = New System.Drawing.Point(159, 0)
        Me.RightPanel.Name = "pPosition"
        Me.RightPanel.Size = New System.Drawing.Size(962, 642)
        Me.RightPanel.TabIndex = 114
        '
        'pBorder
        '
        Me.pBorder.BackColor = System.Drawing.SystemColors.Window
        Me.pBorder.Controls.Add(Me.UiBorderSettings1)
        Me.pBorder.Location = New System.Drawing.Point(562, 212)
        Me.pBorder.Name = "pBorder"
        Me.pBorder.Size = New System.Drawing.Size(383, 44)
        Me.pBorder.TabIndex = 142
        '
        'chkEnableBorder
        '
        Me.chkEnableBorder.AutoSize = True
        Me.chkEnableBorder.ForeColor = System.Drawing.Color.Black
        Me.chkEnableBorder.Location = New System.Drawing.Point(490, 217)
        Me.chkEnableBorder.Name = "chkEnableBorder"
        Me.chkEnableBorder.Size = New System.Drawing.Size(57, 17)
        Me.chkEnableBorder.TabIndex = 45
        Me.chkEnableBorder.Text = "Border"
        Me.chkEnableBorder.UseVisualStyleBackColor = True
        '
        'ContentPanel
        '
        Me.ContentPanel.BackColor = System.Drawing.Color.White
        Me.ContentPanel.Controls.Add(Me.RetryLabel)
        Me.ContentPanel.Controls.Add(Me.TimeoutLabel)
        Me.ContentPanel.Controls.Add(Me.LogLabel)
        Me.ContentPanel.Controls.Add(Me.SubtitleLabel)
        Me.ContentPanel.Controls.Add(Me.cboCOMPort)
        Me.ContentPanel.Controls.Add(Me.TitleLabel)
        Me.ContentPanel.Controls.Add(Me.lblComPort)
        Me.ContentPanel.Controls.Add(Me.cboTallyNumber)
        Me.ContentPanel.Controls.Add(Me.lblTallyNumber)
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel.Location = New System.Drawing.Point(159, 0)
        Me.ContentPanel.Name = "pTallyLights"
        Me.ContentPanel.Size = New System.Drawing.Size(962, 642)
        Me.ContentPanel.TabIndex = 115
        '
        'RetryLabel
        '
        Me.RetryLabel.AutoSize = True
        Me.RetryLabel.Location = New System.Drawing.Point(24, 180)
        Me.RetryLabel.Name = "lblOtherTallyInfo"
        Me.RetryLabel.Size = New System.Drawing.Size(373, 13)
        Me.RetryLabel.TabIndex = 8
        Me.RetryLabel.Text = "For information on other Tally Light options, see the Tally Lights tab in Settings"
        '
        'TimeoutLabel
        '
        Me.TimeoutLabel.AutoSize = True
        Me.TimeoutLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TimeoutLabel.Location = New System.Drawing.Point(21, 153)
        Me.TimeoutLabel.Name = "lblOtherTally"
        Me.TimeoutLabel.Size = New System.Drawing.Size(107, 13)
        Me.TimeoutLabel.TabIndex = 7
        Me.TimeoutLabel.Text = "Other Tally Lights"
        '
        'LogLabel
        '
        Me.LogLabel.AutoSize = True
        Me.LogLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LogLabel.Location = New System.Drawing.Point(18, 12)
        Me.LogLabel.Name = "lblArduino"
        Me.LogLabel.Size = New System.Drawing.Size(119, 13)
        Me.LogLabel.TabIndex = 6
        Me.LogLabel.Text = "Arduino Tally Lights"
        '
        'LeftPanel
        '
        Me.LeftPanel.BackColor = System.Drawing.Color.White
        Me.LeftPanel.Controls.Add(Me.chkPTZInputThumbnail)
        Me.LeftPanel.Controls.Add(Me.cboPTZZoom)
        Me.LeftPanel.Controls.Add(Me.txtPTZConnection)
        Me.LeftPanel.Controls.Add(Me.pPTZButtons)
        Me.LeftPanel.Controls.Add(Me.lblPTZSupport)
        Me.LeftPanel.Controls.Add(Me.ptzControls)
        Me.LeftPanel.Controls.Add(Me.cmdPTZConnect)
        Me.LeftPanel.Controls.Add(Me.lblConnectionDescription)
        Me.LeftPanel.Controls.Add(Me.lblConnectionName)
        Me.LeftPanel.Controls.Add(Me.cboPTZProvider)
        Me.LeftPanel.Controls.Add(Me.lblPTZProvider)
        Me.LeftPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LeftPanel.Location = New System.Drawing.Point(159, 0)
        Me.LeftPanel.Name = "pPTZ"
        Me.LeftPanel.Size = New System.Drawing.Size(962, 642)
        Me.LeftPanel.TabIndex = 300
        '
        'chkPTZInputThumbnail
        '
        Me.chkPTZInputThumbnail.AutoSize = True
        Me.chkPTZInputThumbnail.Location = New System.Drawing.Point(634, 308)
        Me.chkPTZInputThumbnail.Name = "chkPTZInputThumbnail"
        Me.chkPTZInputThumbnail.Size = New System.Drawing.Size(212, 17)
        Me.chkPTZInputThumbnail.TabIndex = 12
        Me.chkPTZInputThumbnail.Text = "Always show thumbnail in input preview"
        Me.chkPTZInputThumbnail.UseVisualStyleBackColor = True
        '
        'cboPTZZoom
        '
        Me.cboPTZZoom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPTZZoom.FormattingEnabled = True
        Me.cboPTZZoom.Items.AddRange(New Object() {"10x", "9x", "8x", "7x", "6x", "5x", "4x", "3x", "2x"})
        Me.cboPTZZoom.Location = New System.Drawing.Point(152, 64)
        Me.cboPTZZoom.Name = "cboPTZZoom"
        Me.cboPTZZoom.Size = New System.Drawing.Size(241, 21)
        Me.cboPTZZoom.TabIndex = 11
        Me.cboPTZZoom.Visible = False
        '
        'txtPTZConnection
        '
        Me.txtPTZConnection.FormattingEnabled = True
        Me.txtPTZConnection.Location = New System.Drawing.Point(152, 64)
        Me.txtPTZConnection.Name = "txtPTZConnection"
        Me.txtPTZConnection.Size = New System.Drawing.Size(241, 21)
        Me.txtPTZConnection.TabIndex = 10
        '
        'pPTZButtons
        '
        Me.pPTZButtons.AutoScroll = True
        Me.pPTZButtons.Location = New System.Drawing.Point(634, 41)
        Me.pPTZButtons.Name = "pPTZButtons"
        Me.pPTZButtons.Size = New System.Drawing.Size(319, 256)
        Me.pPTZButtons.TabIndex = 9
        '
        'lblPTZSupport
        '
        Me.lblPTZSupport.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblPTZSupport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPTZSupport.ForeColor = System.Drawing.Color.White
        Me.lblPTZSupport.Location = New System.Drawing.Point(5, 3)
        Me.lblPTZSupport.Name = "lblPTZSupport"
        Me.lblPTZSupport.Size = New System.Drawing.Size(951, 28)
        Me.lblPTZSupport.TabIndex = 8
        Me.lblPTZSupport.Text = "PTZ (Pan Tilt Zoom) camera control is available in the 4K and Pro editions of calneRel. Visit www.studioapp.example for more information,"
        Me.lblPTZSupport.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblPTZSupport.Visible = False
        '
        'cmdPTZConnect
        '
        Me.cmdPTZConnect.Location = New System.Drawing.Point(152, 116)
        Me.cmdPTZConnect.Name = "cmdPTZConnect"
        Me.cmdPTZConnect.Size = New System.Drawing.Size(112, 30)
        Me.cmdPTZConnect.TabIndex = 5
        Me.cmdPTZConnect.Text = "Connect"
        Me.cmdPTZConnect.UseVisualStyleBackColor = True
        '
        'lblConnectionDescription
        '
        Me.lblConnectionDescription.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblConnectionDescription.Location = New System.Drawing.Point(152, 87)
        Me.lblConnectionDescription.Name = "lblConnectionDescription"
        Me.lblConnectionDescription.Size = New System.Drawing.Size(485, 25)
        Me.lblConnectionDescription.TabIndex = 4
        Me.lblConnectionDescription.Text = "-"
        Me.lblConnectionDescription.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblConnectionName
        '
        Me.lblConnectionName.Location = New System.Drawing.Point(12, 61)
        Me.lblConnectionName.Name = "lblConnectionName"
        Me.lblConnectionName.Size = New System.Drawing.Size(132, 25)
        Me.lblConnectionName.TabIndex = 2
        Me.lblConnectionName.Text = "URL"
        Me.lblConnectionName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboPTZProvider
        '
        Me.cboPTZProvider.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPTZProvider.FormattingEnabled = True
        Me.cboPTZProvider.Location = New System.Drawing.Point(152, 36)
        Me.cboPTZProvider.Name = "cboPTZProvider"
        Me.cboPTZProvider.Size = New System.Drawing.Size(241, 21)
        Me.cboPTZProvider.TabIndex = 1
        '
        'lblPTZProvider
        '
        Me.lblPTZProvider.Location = New System.Drawing.Point(12, 35)
        Me.lblPTZProvider.Name = "lblPTZProvider"
        Me.lblPTZProvider.Size = New System.Drawing.Size(132, 25)
        Me.lblPTZProvider.TabIndex = 0
        Me.lblPTZProvider.Text = "Device Type"
        Me.lblPTZProvider.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolbarPanel
        '
        Me.ToolbarPanel.BackColor = System.Drawing.Color.White
        Me.ToolbarPanel.Controls.Add(Me.HelpLabel)
        Me.ToolbarPanel.Controls.Add(Me.TestButton)
        Me.ToolbarPanel.Controls.Add(Me.PortLabel)
        Me.ToolbarPanel.Controls.Add(Me.UrlLabel)
        Me.ToolbarPanel.Controls.Add(Me.UrlTextBox)
        Me.ToolbarPanel.Controls.Add(Me.FormatLabel)
        Me.ToolbarPanel.Controls.Add(Me.lstFilters)
        Me.ToolbarPanel.Controls.Add(Me.cmdProperties)
        Me.ToolbarPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolbarPanel.Location = New System.Drawing.Point(159, 0)
        Me.ToolbarPanel.Name = "pAdvanced"
        Me.ToolbarPanel.Size = New System.Drawing.Size(962, 642)
        Me.ToolbarPanel.TabIndex = 116
        '
        'HelpLabel
        '
        Me.HelpLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpLabel.Location = New System.Drawing.Point(293, 35)
        Me.HelpLabel.Name = "lblDelayAllocated"
        Me.HelpLabel.Size = New System.Drawing.Size(133, 23)
        Me.HelpLabel.TabIndex = 18
        Me.HelpLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TestButton
        '
        Me.TestButton.Location = New System.Drawing.Point(173, 33)
        Me.TestButton.Name = "cmdApply"
        Me.TestButton.Size = New System.Drawing.Size(114, 29)
        Me.TestButton.TabIndex = 17
        Me.TestButton.Text = "Apply"
        Me.TestButton.UseVisualStyleBackColor = True
        '
        'PortLabel
        '
        Me.PortLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PortLabel.Location = New System.Drawing.Point(14, 68)
        Me.PortLabel.Name = "lblFilters"
        Me.PortLabel.Size = New System.Drawing.Size(130, 23)
        Me.PortLabel.TabIndex = 16
        Me.PortLabel.Text = "Filters"
        Me.PortLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UrlLabel
        '
        Me.UrlLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UrlLabel.Location = New System.Drawing.Point(89, 36)
        Me.UrlLabel.Name = "lblDelayFrames"
        Me.UrlLabel.Size = New System.Drawing.Size(78, 23)
        Me.UrlLabel.TabIndex = 15
        Me.UrlLabel.Text = "frames"
        Me.UrlLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UrlTextBox
        '
        Me.UrlTextBox.Location = New System.Drawing.Point(16, 38)
        Me.UrlTextBox.Name = "txtDelay"
        Me.UrlTextBox.Size = New System.Drawing.Size(67, 20)
        Me.UrlTextBox.TabIndex = 14
        Me.UrlTextBox.Text = "0"
        '
        'FormatLabel
        '
        Me.FormatLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormatLabel.Location = New System.Drawing.Point(13, 8)
        Me.FormatLabel.Name = "lblDelay"
        Me.FormatLabel.Size = New System.Drawing.Size(130, 23)
        Me.FormatLabel.TabIndex = 13
        Me.FormatLabel.Text = "Delay"
        Me.FormatLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'StatusPanel
        '
        Me.StatusPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.StatusPanel.Controls.Add(Me.cmdCopy)
        Me.StatusPanel.Controls.Add(Me.SettingsMenu)
        Me.StatusPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.StatusPanel.Location = New System.Drawing.Point(0, 0)
        Me.StatusPanel.Name = "pLeft"
        Me.StatusPanel.Size = New System.Drawing.Size(159, 642)
        Me.StatusPanel.TabIndex = 118
        '
        'ButtonPanel
        '
        Me.ButtonPanel.BackColor = System.Drawing.Color.White
        Me.ButtonPanel.Controls.Add(Me.lblTriggerMix)
        Me.ButtonPanel.Controls.Add(Me.cboTriggerMix)
        Me.ButtonPanel.Controls.Add(Me.lblTriggerSelectable)
        Me.ButtonPanel.Controls.Add(Me.cboTriggerSelectable)
        Me.ButtonPanel.Controls.Add(Me.lblFunctionHelp)
        Me.ButtonPanel.Controls.Add(Me.lblValueHelp)
        Me.ButtonPanel.Controls.Add(Me.PresetNameTextBox)
        Me.ButtonPanel.Controls.Add(Me.MainLayoutPanel)
        Me.ButtonPanel.Controls.Add(Me.DelayTextBox)
        Me.ButtonPanel.Controls.Add(Me.FormatComboBox)
        Me.ButtonPanel.Controls.Add(Me.MoveUpButton)
        Me.ButtonPanel.Controls.Add(Me.AddButton)
        Me.ButtonPanel.Controls.Add(Me.RemoveButton)
        Me.ButtonPanel.Controls.Add(Me.SearchTextBox)
        Me.ButtonPanel.Controls.Add(Me.SourceList)
        Me.ButtonPanel.Controls.Add(Me.SourceComboBox)
        Me.ButtonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPanel.Location = New System.Drawing.Point(159, 0)
        Me.ButtonPanel.Name = "pTriggers"
        Me.ButtonPanel.Size = New System.Drawing.Size(962, 642)
        Me.ButtonPanel.TabIndex = 49
        '
        'lblTriggerMix
        '
        Me.lblTriggerMix.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTriggerMix.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblTriggerMix.Location = New System.Drawing.Point(289, 328)
        Me.lblTriggerMix.Name = "lblTriggerMix"
        Me.lblTriggerMix.Size = New System.Drawing.Size(195, 20)
        Me.lblTriggerMix.TabIndex = 16
        Me.lblTriggerMix.Text = "Mix"
        Me.lblTriggerMix.Visible = False
        '
        'cboTriggerMix
        '
        Me.cboTriggerMix.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTriggerMix.FormattingEnabled = True
        Me.cboTriggerMix.Location = New System.Drawing.Point(289, 349)
        Me.cboTriggerMix.Name = "cboTriggerMix"
        Me.cboTriggerMix.Size = New System.Drawing.Size(195, 21)
        Me.cboTriggerMix.TabIndex = 15
        Me.cboTriggerMix.Visible = False
        '
        'lblTriggerSelectable
        '
        Me.lblTriggerSelectable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTriggerSelectable.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblTriggerSelectable.Location = New System.Drawing.Point(289, 277)
        Me.lblTriggerSelectable.Name = "lblTriggerSelectable"
        Me.lblTriggerSelectable.Size = New System.Drawing.Size(195, 20)
        Me.lblTriggerSelectable.TabIndex = 14
        '
        'cboTriggerSelectable
        '
        Me.cboTriggerSelectable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTriggerSelectable.FormattingEnabled = True
        Me.cboTriggerSelectable.Location = New System.Drawing.Point(289, 298)
        Me.cboTriggerSelectable.Name = "cboTriggerSelectable"
        Me.cboTriggerSelectable.Size = New System.Drawing.Size(195, 21)
        Me.cboTriggerSelectable.TabIndex = 13
        Me.cboTriggerSelectable.Visible = False
        '
        'lblFunctionHelp
        '
        Me.lblFunctionHelp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblFunctionHelp.Location = New System.Drawing.Point(3, 277)
        Me.lblFunctionHelp.Name = "lblFunctionHelp"
        Me.lblFunctionHelp.Size = New System.Drawing.Size(277, 75)
        Me.lblFunctionHelp.TabIndex = 12
        '
        'lblValueHelp
        '
        Me.lblValueHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValueHelp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblValueHelp.Location = New System.Drawing.Point(610, 277)
        Me.lblValueHelp.Name = "lblValueHelp"
        Me.lblValueHelp.Size = New System.Drawing.Size(159, 75)
        Me.lblValueHelp.TabIndex = 11
        '
        'PresetNameTextBox
        '
        Me.PresetNameTextBox.Location = New System.Drawing.Point(610, 252)
        Me.PresetNameTextBox.Name = "txtTriggerValue"
        Me.PresetNameTextBox.Size = New System.Drawing.Size(162, 20)
        Me.PresetNameTextBox.TabIndex = 10
        '
        'MainLayoutPanel
        '
        Me.MainLayoutPanel.ColumnCount = 2
        Me.MainLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.MainLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.MainLayoutPanel.Controls.Add(Me.InputList, 0, 0)
        Me.MainLayoutPanel.Controls.Add(Me.DetailsPanel, 1, 0)
        Me.MainLayoutPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.MainLayoutPanel.Location = New System.Drawing.Point(0, 0)
        Me.MainLayoutPanel.Name = "TableLayoutPanel1"
        Me.MainLayoutPanel.RowCount = 1
        Me.MainLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.MainLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 246.0!))
        Me.MainLayoutPanel.Size = New System.Drawing.Size(962, 246)
        Me.MainLayoutPanel.TabIndex = 9
        '
        'DetailsPanel
        '
        Me.DetailsPanel.Controls.Add(Me.ConnectButton)
        Me.DetailsPanel.Controls.Add(Me.DisconnectButton)
        Me.DetailsPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailsPanel.Location = New System.Drawing.Point(925, 3)
        Me.DetailsPanel.Name = "pMoveTriggers"
        Me.DetailsPanel.Size = New System.Drawing.Size(34, 240)
        Me.DetailsPanel.TabIndex = 1
        '
        'ConnectButton
        '
        Me.ConnectButton.Font = New System.Drawing.Font("Webdings", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.ConnectButton.Location = New System.Drawing.Point(3, 123)
        Me.ConnectButton.Name = "cmdTriggerDown"
        Me.ConnectButton.Size = New System.Drawing.Size(29, 28)
        Me.ConnectButton.TabIndex = 13
        Me.ConnectButton.Text = "6"
        Me.ConnectButton.UseVisualStyleBackColor = True
        '
        'DisconnectButton
        '
        Me.DisconnectButton.Font = New System.Drawing.Font("Webdings", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.DisconnectButton.Location = New System.Drawing.Point(3, 89)
        Me.DisconnectButton.Name = "cmdTriggerUp"
        Me.DisconnectButton.Size = New System.Drawing.Size(29, 28)
        Me.DisconnectButton.TabIndex = 12
        Me.DisconnectButton.Text = "5"
        Me.DisconnectButton.UseVisualStyleBackColor = True
        '
        'DelayTextBox
        '
        Me.DelayTextBox.Location = New System.Drawing.Point(549, 252)
        Me.DelayTextBox.Name = "txtTriggerDelay"
        Me.DelayTextBox.Size = New System.Drawing.Size(55, 20)
        Me.DelayTextBox.TabIndex = 8
        '
        'FormatComboBox
        '
        Me.FormatComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FormatComboBox.FormattingEnabled = True
        Me.FormatComboBox.Location = New System.Drawing.Point(289, 252)
        Me.FormatComboBox.Name = "cboTriggerInput"
        Me.FormatComboBox.Size = New System.Drawing.Size(195, 21)
        Me.FormatComboBox.TabIndex = 7
        '
        'MoveUpButton
        '
        Me.MoveUpButton.Location = New System.Drawing.Point(899, 246)
        Me.MoveUpButton.Name = "cmdDeleteTrigger"
        Me.MoveUpButton.Size = New System.Drawing.Size(60, 32)
        Me.MoveUpButton.TabIndex = 6
        Me.MoveUpButton.Text = "Delete"
        Me.MoveUpButton.UseVisualStyleBackColor = True
        '
        'AddButton
        '
        Me.AddButton.Location = New System.Drawing.Point(838, 246)
        Me.AddButton.Name = "cmdEditTrigger"
        Me.AddButton.Size = New System.Drawing.Size(60, 32)
        Me.AddButton.TabIndex = 5
        Me.AddButton.Text = "Edit"
        Me.AddButton.UseVisualStyleBackColor = True
        '
        'RemoveButton
        '
        Me.RemoveButton.Location = New System.Drawing.Point(778, 246)
        Me.RemoveButton.Name = "cmdAddTrigger"
        Me.RemoveButton.Size = New System.Drawing.Size(60, 32)
        Me.RemoveButton.TabIndex = 4
        Me.RemoveButton.Text = "Add"
        Me.RemoveButton.UseVisualStyleBackColor = True
        '
        'SearchTextBox
        '
        Me.SearchTextBox.Location = New System.Drawing.Point(487, 252)
        Me.SearchTextBox.Name = "txtDuration"
        Me.SearchTextBox.Size = New System.Drawing.Size(59, 20)
        Me.SearchTextBox.TabIndex = 3
        '
        'SourceComboBox
        '
        Me.SourceComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SourceComboBox.FormattingEnabled = True
        Me.SourceComboBox.Location = New System.Drawing.Point(3, 252)
        Me.SourceComboBox.Name = "cboTrigger"
        Me.SourceComboBox.Size = New System.Drawing.Size(129, 21)
        Me.SourceComboBox.TabIndex = 1
        '
        'pColorCorrectPro
        '
        Me.pColorCorrectPro.Controls.Add(Me.pctLGGHolder)
        Me.pColorCorrectPro.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pColorCorrectPro.Location = New System.Drawing.Point(159, 0)
        Me.pColorCorrectPro.Name = "pColorCorrectPro"
        Me.pColorCorrectPro.Size = New System.Drawing.Size(962, 642)
        Me.pColorCorrectPro.TabIndex = 11
        '
        'pctLGGHolder
        '
        Me.pctLGGHolder.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pctLGGHolder.Controls.Add(Me.cmdCCOn)
        Me.pctLGGHolder.Controls.Add(Me.cbSat)
        Me.pctLGGHolder.Controls.Add(Me.cbHue)
        Me.pctLGGHolder.Controls.Add(Me.cmdCCAuto)
        Me.pctLGGHolder.Controls.Add(Me.cmdCCPresets)
        Me.pctLGGHolder.Controls.Add(Me.cwGain)
        Me.pctLGGHolder.Controls.Add(Me.cmdColorWheelsDisplay)
        Me.pctLGGHolder.Controls.Add(Me.cwLift)
        Me.pctLGGHolder.Controls.Add(Me.cwGamma)
        Me.pctLGGHolder.Location = New System.Drawing.Point(173, 3)
        Me.pctLGGHolder.Name = "pctLGGHolder"
        Me.pctLGGHolder.Size = New System.Drawing.Size(601, 286)
        Me.pctLGGHolder.TabIndex = 3
        '
        'cmCCPresets
        '
        Me.cmCCPresets.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmdOpenCCPreset, Me.cmdSaveCCPreset, Me.cmdClearCCPresets, Me.presetSeparator})
        Me.cmCCPresets.Name = "cmCCPresets"
        Me.cmCCPresets.Size = New System.Drawing.Size(104, 76)
        '
        'cmdOpenCCPreset
        '
        Me.cmdOpenCCPreset.Name = "cmdOpenCCPreset"
        Me.cmdOpenCCPreset.Size = New System.Drawing.Size(103, 22)
        Me.cmdOpenCCPreset.Text = "Open"
        '
        'cmdSaveCCPreset
        '
        Me.cmdSaveCCPreset.Name = "cmdSaveCCPreset"
        Me.cmdSaveCCPreset.Size = New System.Drawing.Size(103, 22)
        Me.cmdSaveCCPreset.Text = "Save"
        '
        'cmdClearCCPresets
        '
        Me.cmdClearCCPresets.Name = "cmdClearCCPresets"
        Me.cmdClearCCPresets.Size = New System.Drawing.Size(103, 22)
        Me.cmdClearCCPresets.Text = "Clear"
        '
        'ToolStripMenuItem1
        '
        Me.presetSeparator.Name = "ToolStripMenuItem1"
        Me.presetSeparator.Size = New System.Drawing.Size(100, 6)
        '
        'cmdExportMultiView
        '
        Me.cmdExportMultiView.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.cmdExportMultiView.Enabled = False
        Me.cmdExportMultiView.ButtonImage = Nothing
        Me.cmdExportMultiView.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdExportMultiView.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdExportMultiView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExportMultiView.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdExportMultiView.ForeColor = System.Drawing.Color.White
        Me.cmdExportMultiView.Location = New System.Drawing.Point(509, 244)
        Me.cmdExportMultiView.Name = "cmdExportMultiView"
        Me.cmdExportMultiView.Size2 = 0
        Me.cmdExportMultiView.Size = New System.Drawing.Size(95, 31)
        Me.cmdExportMultiView.TabIndex = 126
        Me.cmdExportMultiView.Text = "Export"
        Me.cmdExportMultiView.UseVisualStyleBackColor = False
        '
        'cmdImportMultiView
        '
        Me.cmdImportMultiView.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.cmdImportMultiView.ButtonImage = Nothing
        Me.cmdImportMultiView.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdImportMultiView.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdImportMultiView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdImportMultiView.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdImportMultiView.ForeColor = System.Drawing.Color.White
        Me.cmdImportMultiView.Location = New System.Drawing.Point(408, 244)
        Me.cmdImportMultiView.Name = "cmdImportMultiView"
        Me.cmdImportMultiView.Size2 = 0
        Me.cmdImportMultiView.Size = New System.Drawing.Size(95, 31)
        Me.cmdImportMultiView.TabIndex = 125
        Me.cmdImportMultiView.Text = "Import"
        Me.cmdImportMultiView.UseVisualStyleBackColor = False
        '
        'OkButton
        '
        Me.OkButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.OkButton.Enabled = False
        Me.OkButton.ButtonImage = Nothing
        Me.OkButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.OkButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.OkButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OkButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.OkButton.ForeColor = System.Drawing.Color.White
        Me.OkButton.Location = New System.Drawing.Point(831, 244)
        Me.OkButton.Name = "cmdRemoveMultiView"
        Me.OkButton.Size2 = 0
        Me.OkButton.Size = New System.Drawing.Size(125, 31)
        Me.OkButton.TabIndex = 123
        Me.OkButton.Text = "Remove"
        Me.OkButton.UseVisualStyleBackColor = False
        '
        'CancelButton
        '
        Me.CancelButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.CancelButton.ButtonImage = Nothing
        Me.CancelButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.CancelButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.CancelButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CancelButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.CancelButton.ForeColor = System.Drawing.Color.White
        Me.CancelButton.Location = New System.Drawing.Point(700, 244)
        Me.CancelButton.Name = "cmdAddMultiView"
        Me.CancelButton.Size2 = 0
        Me.CancelButton.Size = New System.Drawing.Size(125, 31)
        Me.CancelButton.TabIndex = 122
        Me.CancelButton.Text = "Add"
        Me.CancelButton.UseVisualStyleBackColor = False
        '
        'MainZoomPreview
        '
        Me.MainZoomPreview.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.MainZoomPreview.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.MainZoomPreview.Location = New System.Drawing.Point(0, 288)
        Me.MainZoomPreview.Name = "ZoomPreview1"
        Me.MainZoomPreview.Size = New System.Drawing.Size(962, 354)
        Me.MainZoomPreview.TabIndex = 30
        '
        'UiBorderSettings1
        '
        Me.UiBorderSettings1.BackColor = System.Drawing.Color.White
        Me.UiBorderSettings1.Colour = System.Drawing.Color.Empty
        Me.UiBorderSettings1.Location = New System.Drawing.Point(0, 5)
        Me.UiBorderSettings1.Name = "UiBorderSettings1"
        Me.UiBorderSettings1.Radius = 0
        Me.UiBorderSettings1.Size = New System.Drawing.Size(388, 31)
        Me.UiBorderSettings1.TabIndex = 0
        Me.UiBorderSettings1.Thickness = 0
        '
        'PrimaryColor
        '
        Me.PrimaryColor.Location = New System.Drawing.Point(-1, 30)
        Me.PrimaryColor.Margin = New System.Windows.Forms.Padding(4)
        Me.PrimaryColor.Name = "pEditor"
        Me.PrimaryColor.EditorObject = Nothing
        Me.PrimaryColor.Size = New System.Drawing.Size(474, 235)
        Me.PrimaryColor.TabIndex = 3
        '
        'InputList
        '
        Me.InputList.CheckBoxes = True
        Me.InputList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.NameColumn, Me.TypeColumn, Me.IndexColumn, Me.StatusColumn, Me.DurationColumn, Me.PresetColumn, Me.cMix})
        Me.InputList.CustomStyle = True
        Me.InputList.FullRowSelect = True
        Me.InputList.GridLines = True
        Me.InputList.HideSelection = False
        Me.InputList.Location = New System.Drawing.Point(3, 3)
        Me.InputList.Name = "lstTriggers"
        Me.InputList.Size = New System.Drawing.Size(916, 240)
        Me.InputList.TabIndex = 0
        Me.InputList.UseCompatibleStateImageBehavior = False
        Me.InputList.View = System.Windows.Forms.View.Details
        '
        'NameColumn
        '
        Me.NameColumn.Text = "Trigger"
        Me.NameColumn.Width = 130
        '
        'TypeColumn
        '
        Me.TypeColumn.Text = "Function"
        Me.TypeColumn.Width = 150
        '
        'IndexColumn
        '
        Me.IndexColumn.Text = "Input"
        Me.IndexColumn.Width = 200
        '
        'StatusColumn
        '
        Me.StatusColumn.Text = "Duration"
        '
        'DurationColumn
        '
        Me.DurationColumn.Text = "Delay"
        '
        'PresetColumn
        '
        Me.PresetColumn.Text = "Value"
        Me.PresetColumn.Width = 170
        '
        'trMix
        '
        Me.cMix.Text = "Mix"
        '
        'SourceList
        '
        Me.SourceList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SourceList.FormattingEnabled = True
        Me.SourceList.Location = New System.Drawing.Point(144, 252)
        Me.SourceList.Name = "cboFunction"
        Me.SourceList.Size = New System.Drawing.Size(136, 21)
        Me.SourceList.TabIndex = 2
        '
        'ptzControls
        '
        Me.ptzControls.BackColor = System.Drawing.Color.White
        Me.ptzControls.FocusEnabled = False
        Me.ptzControls.FocusSpeed = CType(0.01, Single)
        Me.ptzControls.FocusVisible = False
        Me.ptzControls.Location = New System.Drawing.Point(92, 151)
        Me.ptzControls.Name = "ptzControls"
        Me.ptzControls.PanTiltSpeed = CType(0.01, Single)
        Me.ptzControls.PositionSpeed = CType(1.0!, Single)
        Me.ptzControls.PositionSpeedEnabled = True
        Me.ptzControls.Size = New System.Drawing.Size(406, 174)
        Me.ptzControls.TabIndex = 6
        Me.ptzControls.TallyEnabled = False
        Me.ptzControls.ZoomSpeed = CType(0.01, Single)
        '
        'HelpButton
        '
        Me.HelpButton.BackColor = System.Drawing.Color.DodgerBlue
        Me.HelpButton.Dock = System.Windows.Forms.DockStyle.Right
        Me.HelpButton.ButtonImage = Nothing
        Me.HelpButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.HelpButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.HelpButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.HelpButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.HelpButton.ForeColor = System.Drawing.Color.White
        Me.HelpButton.Location = New System.Drawing.Point(821, 0)
        Me.HelpButton.Name = "cmdChange"
        Me.HelpButton.Size2 = 0
        Me.HelpButton.Size = New System.Drawing.Size(141, 36)
        Me.HelpButton.TabIndex = 104
        Me.HelpButton.Text = "Change"
        Me.HelpButton.UseVisualStyleBackColor = False
        '
        'cmdCCOn
        '
        Me.cmdCCOn.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.cmdCCOn.ButtonImage = Nothing
        Me.cmdCCOn.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdCCOn.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdCCOn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCCOn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdCCOn.ForeColor = System.Drawing.Color.White
        Me.cmdCCOn.Location = New System.Drawing.Point(3, 2)
        Me.cmdCCOn.Name = "cmdCCOn"
        Me.cmdCCOn.Size2 = 0
        Me.cmdCCOn.Size = New System.Drawing.Size(43, 26)
        Me.cmdCCOn.TabIndex = 127
        Me.cmdCCOn.Text = "ON"
        Me.cmdCCOn.UseVisualStyleBackColor = False
        '
        'cbSat
        '
        Me.cbSat.Location = New System.Drawing.Point(228, 252)
        Me.cbSat.Maximum = 1.0!
        Me.cbSat.Name = "cbSat"
        Me.cbSat.Size = New System.Drawing.Size(220, 19)
        Me.cbSat.TabIndex = 126
        Me.cbSat.Text = "Sat"
        Me.cbSat.Value = 0.0!
        '
        'cbHue
        '
        Me.cbHue.Location = New System.Drawing.Point(0, 252)
        Me.cbHue.Maximum = 1.0!
        Me.cbHue.Name = "cbHue"
        Me.cbHue.Size = New System.Drawing.Size(220, 19)
        Me.cbHue.TabIndex = 125
        Me.cbHue.Text = "Hue"
        Me.cbHue.Value = 0.0!
        '
        'cmdCCAuto
        '
        Me.cmdCCAuto.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.cmdCCAuto.ButtonImage = Nothing
        Me.cmdCCAuto.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdCCAuto.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdCCAuto.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCCAuto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdCCAuto.ForeColor = System.Drawing.Color.White
        Me.cmdCCAuto.Location = New System.Drawing.Point(463, 247)
        Me.cmdCCAuto.Name = "cmdCCAuto"
        Me.cmdCCAuto.Size2 = 0
        Me.cmdCCAuto.Size = New System.Drawing.Size(134, 26)
        Me.cmdCCAuto.TabIndex = 124
        Me.cmdCCAuto.Text = "Basic Auto Correct"
        Me.cmdCCAuto.UseVisualStyleBackColor = False
        '
        'cmdCCPresets
        '
        Me.cmdCCPresets.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.cmdCCPresets.ContextMenuStrip = Me.cmCCPresets
        Me.cmdCCPresets.ButtonImage = Nothing
        Me.cmdCCPresets.FlatAppearance.BorderSize = 0
        Me.cmdCCPresets.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdCCPresets.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdCCPresets.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCCPresets.ForeColor = System.Drawing.Color.White
        Me.cmdCCPresets.Location = New System.Drawing.Point(482, 2)
        Me.cmdCCPresets.Name = "cmdCCPresets"
        Me.cmdCCPresets.Size2 = 0
        Me.cmdCCPresets.RightClicked = False
        Me.cmdCCPresets.Size = New System.Drawing.Size(113, 26)
        Me.cmdCCPresets.TabIndex = 3
        Me.cmdCCPresets.Text = "Presets"
        Me.cmdCCPresets.UseVisualStyleBackColor = False
        '
        'cwGain
        '
        Me.cwGain.DisplayType = calneRel.UIColorWheel.ColorWheelDisplayType.Wheel
        Me.cwGain.Location = New System.Drawing.Point(426, 39)
        Me.cwGain.Name = "cwGain"
        Me.cwGain.Size = New System.Drawing.Size(175, 205)
        Me.cwGain.TabIndex = 2
        Me.cwGain.Text = "Gain"
        Me.cwGain.YOffset = 1.0!
        '
        'cmdColorWheelsDisplay
        '
        Me.cmdColorWheelsDisplay.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.cmdColorWheelsDisplay.ButtonImage = Nothing
        Me.cmdColorWheelsDisplay.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdColorWheelsDisplay.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdColorWheelsDisplay.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdColorWheelsDisplay.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdColorWheelsDisplay.ForeColor = System.Drawing.Color.White
        Me.cmdColorWheelsDisplay.Location = New System.Drawing.Point(50, 2)
        Me.cmdColorWheelsDisplay.Name = "cmdColorWheelsDisplay"
        Me.cmdColorWheelsDisplay.Size2 = 0
        Me.cmdColorWheelsDisplay.Size = New System.Drawing.Size(428, 26)
        Me.cmdColorWheelsDisplay.TabIndex = 123
        Me.cmdColorWheelsDisplay.Text = "Display: Colour Wheels"
        Me.cmdColorWheelsDisplay.UseVisualStyleBackColor = False
        '
        'cwLift
        '
        Me.cwLift.DisplayType = calneRel.UIColorWheel.ColorWheelDisplayType.Wheel
        Me.cwLift.Location = New System.Drawing.Point(4, 40)
        Me.cwLift.Name = "cwLift"
        Me.cwLift.Size = New System.Drawing.Size(181, 205)
        Me.cwLift.TabIndex = 0
        Me.cwLift.Text = "Lift"
        Me.cwLift.YOffset = 0.0!
        '
        'cwGamma
        '
        Me.cwGamma.DisplayType = calneRel.UIColorWheel.ColorWheelDisplayType.Wheel
        Me.cwGamma.Location = New System.Drawing.Point(217, 39)
        Me.cwGamma.Name = "cwGamma"
        Me.cwGamma.Size = New System.Drawing.Size(181, 205)
        Me.cwGamma.TabIndex = 1
        Me.cwGamma.Text = "Gamma"
        Me.cwGamma.YOffset = 0.0!
        '
        'ApplyButton
        '
        Me.ApplyButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ApplyButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.ApplyButton.ButtonImage = Nothing
        Me.ApplyButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.ApplyButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.ApplyButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ApplyButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ApplyButton.ForeColor = System.Drawing.Color.White
        Me.ApplyButton.Location = New System.Drawing.Point(287, 9)
        Me.ApplyButton.Name = "cmdClose"
        Me.ApplyButton.Size2 = 0
        Me.ApplyButton.Size = New System.Drawing.Size(162, 34)
        Me.ApplyButton.TabIndex = 111
        Me.ApplyButton.Text = "Close"
        Me.ApplyButton.UseVisualStyleBackColor = False
        '
        'cmdCopy
        '
        Me.cmdCopy.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.cmdCopy.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.cmdCopy.ButtonImage = Nothing
        Me.cmdCopy.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdCopy.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdCopy.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCopy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdCopy.ForeColor = System.Drawing.Color.White
        Me.cmdCopy.Location = New System.Drawing.Point(0, 608)
        Me.cmdCopy.Name = "cmdCopy"
        Me.cmdCopy.Size2 = 0
        Me.cmdCopy.Size = New System.Drawing.Size(159, 34)
        Me.cmdCopy.TabIndex = 112
        Me.cmdCopy.Text = "Copy From..."
        Me.cmdCopy.UseVisualStyleBackColor = False
        '
        'SettingsMenu
        '
        Me.SettingsMenu.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.SettingsMenu.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.SettingsMenu.Dock = System.Windows.Forms.DockStyle.Top
        Me.SettingsMenu.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.SettingsMenu.FormattingEnabled = True
        Me.SettingsMenu.ItemHeight = 30
        Me.SettingsMenu.Items.AddRange(New Object() {"General", "Colour Adjust", "Colour Key", "Colour Correction", "Position", "Layers / Multi View", "Triggers", "Tally Lights", "PTZ", "Advanced"})
        Me.SettingsMenu.Location = New System.Drawing.Point(0, 0)
        Me.SettingsMenu.Name = "tMenu"
        Me.SettingsMenu.Size = New System.Drawing.Size(159, 360)
        Me.SettingsMenu.TabIndex = 6
        '
        'frmInputSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1121, 642)
        Me.Controls.Add(Me.FooterPanel)
        Me.Controls.Add(Me.RightPanel)
        Me.Controls.Add(Me.ButtonPanel)
        Me.Controls.Add(Me.LeftPanel)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Controls.Add(Me.pColorCorrectPro)
        Me.Controls.Add(Me.pColor)
        Me.Controls.Add(Me.ToolbarPanel)
        Me.Controls.Add(Me.ContentPanel)
        Me.Controls.Add(Me.pColorKey)
        Me.Controls.Add(Me.StatusPanel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "frmInputSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Input Settings"
        Me.pColor.ResumeLayout(False)
        Me.pColor.PerformLayout()
        Me.LogPanel.ResumeLayout(False)
        Me.LogPanel.PerformLayout()
        CType(Me.tbRed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbBlue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbGreen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DurationTrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OpacityTrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbWhite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbBlack, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PreviewPanel.ResumeLayout(False)
        Me.pColorKey.ResumeLayout(False)
        Me.FooterBarPanel.ResumeLayout(False)
        Me.FooterBarPanel.PerformLayout()
        CType(Me.pctColorKey, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gTolerance.ResumeLayout(False)
        Me.gTolerance.PerformLayout()
        CType(Me.tGreenFilterTransparencyThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tGreenScreen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tToleranceB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tToleranceG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tToleranceR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OptionsGroupBox.ResumeLayout(False)
        CType(Me.VolumeTrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pCrop.ResumeLayout(False)
        Me.pCrop.PerformLayout()
        CType(Me.tCropY2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tCropX2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tCropY1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tCropX1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderPanel.ResumeLayout(False)
        Me.HeaderPanel.PerformLayout()
        Me.SidePanel.ResumeLayout(False)
        Me.FooterPanel.ResumeLayout(False)
        Me.RightPanel.ResumeLayout(False)
        Me.RightPanel.PerformLayout()
        Me.pBorder.ResumeLayout(False)
        Me.ContentPanel.ResumeLayout(False)
        Me.ContentPanel.PerformLayout()
        Me.LeftPanel.ResumeLayout(False)
        Me.LeftPanel.PerformLayout()
        Me.ToolbarPanel.ResumeLayout(False)
        Me.ToolbarPanel.PerformLayout()
        Me.StatusPanel.ResumeLayout(False)
        Me.ButtonPanel.ResumeLayout(False)
        Me.ButtonPanel.PerformLayout()
        Me.MainLayoutPanel.ResumeLayout(False)
        Me.DetailsPanel.ResumeLayout(False)
        Me.pColorCorrectPro.ResumeLayout(False)
        Me.pctLGGHolder.ResumeLayout(False)
        Me.cmCCPresets.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
