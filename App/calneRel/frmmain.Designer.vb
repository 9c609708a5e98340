Namespace calneRel
Partial Public Class frmmain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmmain))
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me.components)
        Me.HintLabel = New System.Windows.Forms.Label()
        Me.MainStatusBar = New System.Windows.Forms.StatusStrip()
        Me.tVideoFormat = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tAlert = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusLabel9 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ContextStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblGPUMemTitle = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblGPUMemValue = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusLabel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusLabel7 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusLabel8 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.PrimaryPanel = New System.Windows.Forms.Panel()
        Me.tPlayList = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdPlayListSetup = New StyledButton()
        Me.cmOutputSettings = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AUX2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Output3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Output4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SRTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OutputNDISettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Button32 = New StyledButton()
        Me.tMultiCorder = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdMultiCorderStartStop = New StyledButton()
        Me.cmdMultiCorderSetup = New StyledButton()
        Me.tStreaming = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdStreaming = New PresetButton()
        Me.cmStream = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmdStreamingSetup = New StyledButton()
        Me.tExternal = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdExternal = New StyledButton()
        Me.Button21 = New StyledButton()
        Me.Button22 = New StyledButton()
        Me.tRecording = New System.Windows.Forms.TableLayoutPanel()
        Me.Button17 = New StyledButton()
        Me.Button23 = New StyledButton()
        Me.Button18 = New StyledButton()
        Me.tLeft = New System.Windows.Forms.TableLayoutPanel()
        Me.Button14 = New PresetButton()
        Me.cmAddInput = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tBottomRight = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdDataSources = New StyledButton()
        Me.Button34 = New StyledButton()
        Me.Button36 = New StyledButton()
        Me.cmdStatistics = New StyledButton()
        Me.Button33 = New StyledButton()
        Me.Button26 = New StyledButton()
        Me.PrimaryLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.SecondaryPanel = New System.Windows.Forms.Panel()
        Me.pctRGBPreview = New System.Windows.Forms.PictureBox()
        Me.pctSafeAreaPreview = New System.Windows.Forms.PictureBox()
        Me.pctOutputSettings = New System.Windows.Forms.PictureBox()
        Me.TertiaryLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdNextM = New StyledButton()
        Me.Button28 = New StyledButton()
        Me.Button10 = New StyledButton()
        Me.SecondarySource = New FaderBar()
        Me.Button11 = New StyledButton()
        Me.SubtitleLabel = New UILabel2()
        Me.DisplayCanvas = New InteractiveCanvas()
        Me.Button31 = New OptionButton()
        Me.pPaddingMainLeft = New System.Windows.Forms.Panel()
        Me.pPaddingMainRight = New System.Windows.Forms.Panel()
        Me.TertiaryPanel = New System.Windows.Forms.Panel()
        Me.pProductionClocks = New System.Windows.Forms.PictureBox()
        Me.pOverlay = New System.Windows.Forms.Panel()
        Me.cmdO1 = New StyledButton()
        Me.cmdO4 = New StyledButton()
        Me.cmdO2 = New StyledButton()
        Me.cmdO3 = New StyledButton()
        Me.Button35 = New StyledButton()
        Me.PlaybackEngine = New FaderLabel()
        Me.Overlay1 = New VUMeter()
        Me.Overlay2 = New VUMeter()
        Me.Button19 = New StyledButton()
        Me.Button3 = New StyledButton()
        Me.Button4 = New PresetButton()
        Me.cmFade = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Button5 = New PresetButton()
        Me.ContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Button15 = New PresetButton()
        Me.cmFade2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Button16 = New PresetButton()
        Me.cmFade4 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.QuaternaryPanel = New System.Windows.Forms.Panel()
        Me.SecondaryLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdNext = New StyledButton()
        Me.Button29 = New StyledButton()
        Me.Button2 = New StyledButton()
        Me.PrimarySource = New FaderBar()
        Me.Button1 = New StyledButton()
        Me.InfoLabel = New UILabel2()
        Me.PreviewCanvas = New InteractiveCanvas()
        Me.Button30 = New OptionButton()
        Me.pPaddingPreviewRight = New System.Windows.Forms.Panel()
        Me.pPaddingPreviewLeft = New System.Windows.Forms.Panel()
        Me.HostPanel2 = New System.Windows.Forms.Panel()
        Me.Button27 = New StyledButton()
        Me.cmdSettings = New PresetButton()
        Me.cmSettings = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Button8 = New StyledButton()
        Me.Button20 = New StyledButton()
        Me.QuaternaryLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.HostPanel1 = New System.Windows.Forms.Panel()
        Me.cmdUndo = New StyledButton()
        Me.lblPreset = New CaptionLabel()
        Me.Button6 = New PresetButton()
        Me.cmPreset = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Button7 = New StyledButton()
        Me.Button12 = New StyledButton()
        Me.Button13 = New StyledButton()
        Me.HostPanel3 = New System.Windows.Forms.Panel()
        Me.Button25 = New PresetButton()
        Me.cmFullscreen = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Display1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Display2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.pTopRight = New System.Windows.Forms.Panel()
        Me.pctSRT = New StyledButton()
        Me.pctStream3 = New StyledButton()
        Me.pctStream2 = New StyledButton()
        Me.pctRec = New StyledButton()
        Me.pctExt = New StyledButton()
        Me.pctStream = New StyledButton()
        Me.pctSolo = New StyledButton()
        Me.SyncTimer = New System.Windows.Forms.Timer(Me.components)
        Me.MainToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmOutputs = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.pInputsLayout = New System.Windows.Forms.Panel()
        Me.pInputHolder = New ScrollPanel()
        Me.audioMixerSplitter = New UISplitter()
        Me.pAudioMixerHolder = New System.Windows.Forms.Panel()
        Me.pMixer = New ScrollPanel()
        Me.pAudioDockHolder = New System.Windows.Forms.Panel()
        Me.cmdUndock = New StyledButton()
        Me.pInputTabs = New System.Windows.Forms.Panel()
        Me.pConfirm = New System.Windows.Forms.Panel()
        Me.cmdConfirmNo = New StyledButton()
        Me.cmdConfirmYes = New StyledButton()
        Me.lblConfirm = New System.Windows.Forms.Label()
        Me.cmdList = New StyledButton()
        Me.cmdReplay = New StyledButton()
        Me.Button24 = New StyledButton()
        Me.cmdInputsBlue = New StyledButton()
        Me.cmdInputsPurple = New StyledButton()
        Me.cmdInputsAqua = New StyledButton()
        Me.cmdInputsOrange = New StyledButton()
        Me.cmdInputsGreen = New StyledButton()
        Me.cmdInputsRed = New StyledButton()
        Me.cmdInputsAll = New StyledButton()
        Me.pTabsAndInputs = New System.Windows.Forms.Panel()
        Me.cmDataSources = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DataSourcesManagerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CalneRelSocialToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGT = New System.Windows.Forms.ToolStripMenuItem()
        Me.CalneRelTitleDesignerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CalneRelVideoToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMediaConverter = New System.Windows.Forms.ToolStripMenuItem()
        Me.CalneRelDiagnosticsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CalneRelNDIConfigToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmSafeAreas = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmWaveform = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.pctPreviewSettings = New System.Windows.Forms.PictureBox()
        Me.inputSplitter = New UIColorSplitter()
        Me.cmdInputsSearch = New StyledButton()
        Me.MainStatusBar.SuspendLayout()
        Me.PrimaryPanel.SuspendLayout()
        Me.tPlayList.SuspendLayout()
        Me.cmOutputSettings.SuspendLayout()
        Me.tMultiCorder.SuspendLayout()
        Me.tStreaming.SuspendLayout()
        Me.tExternal.SuspendLayout()
        Me.tRecording.SuspendLayout()
        Me.tLeft.SuspendLayout()
        Me.tBottomRight.SuspendLayout()
        Me.PrimaryLayout.SuspendLayout()
        Me.SecondaryPanel.SuspendLayout()
        CType(Me.pctRGBPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctSafeAreaPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctOutputSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TertiaryLayout.SuspendLayout()
        CType(Me.SecondarySource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TertiaryPanel.SuspendLayout()
        CType(Me.pProductionClocks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pOverlay.SuspendLayout()
        Me.QuaternaryPanel.SuspendLayout()
        Me.SecondaryLayout.SuspendLayout()
        CType(Me.PrimarySource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HostPanel2.SuspendLayout()
        Me.QuaternaryLayout.SuspendLayout()
        Me.HostPanel1.SuspendLayout()
        Me.HostPanel3.SuspendLayout()
        Me.cmFullscreen.SuspendLayout()
        Me.pTopRight.SuspendLayout()
        Me.pInputsLayout.SuspendLayout()
        Me.pAudioMixerHolder.SuspendLayout()
        Me.pAudioDockHolder.SuspendLayout()
        Me.pInputTabs.SuspendLayout()
        Me.pConfirm.SuspendLayout()
        Me.pTabsAndInputs.SuspendLayout()
        Me.cmDataSources.SuspendLayout()
        CType(Me.pctPreviewSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RefreshTimer
        '
        Me.RefreshTimer.Interval = 1000
        '
        'HintLabel
        '
        Me.HintLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HintLabel.ForeColor = System.Drawing.Color.White
        Me.HintLabel.Location = New System.Drawing.Point(163, 1)
        Me.HintLabel.Margin = New System.Windows.Forms.Padding(1)
        Me.HintLabel.Name = "lblRecTime"
        Me.HintLabel.Size = New System.Drawing.Size(118, 28)
        Me.HintLabel.TabIndex = 105
        Me.HintLabel.Text = "00:00:00"
        Me.HintLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.HintLabel.Visible = False
        '
        'MainStatusBar
        '
        Me.MainStatusBar.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.MainStatusBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tVideoFormat, Me.tAlert, Me.StatusLabel9, Me.ContextStatusLabel, Me.StatusLabel1, Me.StatusLabel2, Me.StatusLabel3, Me.StatusLabel4, Me.lblGPUMemTitle, Me.lblGPUMemValue, Me.StatusLabel5, Me.StatusLabel6, Me.StatusLabel7, Me.StatusLabel8})
        Me.MainStatusBar.Location = New System.Drawing.Point(0, 720)
        Me.MainStatusBar.Name = "tStatus"
        Me.MainStatusBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.MainStatusBar.Size = New System.Drawing.Size(1244, 22)
        Me.MainStatusBar.SizingGrip = False
        Me.MainStatusBar.TabIndex = 109
        '
        'tVideoFormat
        '
        Me.tVideoFormat.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tVideoFormat.ForeColor = System.Drawing.Color.Lime
        Me.tVideoFormat.Name = "tVideoFormat"
        Me.tVideoFormat.Size = New System.Drawing.Size(35, 17)
        Me.tVideoFormat.Text = "1080"
        '
        'tAlert
        '
        Me.tAlert.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tAlert.ForeColor = System.Drawing.Color.Red
        Me.tAlert.Name = "tAlert"
        Me.tAlert.Size = New System.Drawing.Size(0, 17)
        '
        'StatusLabel9
        '
        Me.StatusLabel9.ActiveLinkColor = System.Drawing.Color.LimeGreen
        Me.StatusLabel9.ForeColor = System.Drawing.Color.LimeGreen
        Me.StatusLabel9.LinkColor = System.Drawing.Color.LimeGreen
        Me.StatusLabel9.Name = "tUpdate"
        Me.StatusLabel9.Padding = New System.Windows.Forms.Padding(2)
        Me.StatusLabel9.Size = New System.Drawing.Size(4, 17)
        '
        'ContextStatusLabel
        '
        Me.ContextStatusLabel.ForeColor = System.Drawing.Color.White
        Me.ContextStatusLabel.Name = "tsDirect3D"
        Me.ContextStatusLabel.Size = New System.Drawing.Size(0, 17)
        Me.ContextStatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'StatusLabel1
        '
        Me.StatusLabel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.StatusLabel1.ForeColor = System.Drawing.Color.White
        Me.StatusLabel1.Name = "lblFPSTitle"
        Me.StatusLabel1.Size = New System.Drawing.Size(30, 17)
        Me.StatusLabel1.Text = "FPS:"
        '
        'StatusLabel2
        '
        Me.StatusLabel2.ForeColor = System.Drawing.Color.White
        Me.StatusLabel2.Name = "tsFPS"
        Me.StatusLabel2.Size = New System.Drawing.Size(13, 17)
        Me.StatusLabel2.Text = "0"
        '
        'StatusLabel3
        '
        Me.StatusLabel3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.StatusLabel3.ForeColor = System.Drawing.Color.White
        Me.StatusLabel3.Name = "lblRenderTimeTitle"
        Me.StatusLabel3.Size = New System.Drawing.Size(82, 17)
        Me.StatusLabel3.Text = "Render Time:"
        '
        'StatusLabel4
        '
        Me.StatusLabel4.ForeColor = System.Drawing.Color.White
        Me.StatusLabel4.Name = "tsRenderTime"
        Me.StatusLabel4.Size = New System.Drawing.Size(32, 17)
        Me.StatusLabel4.Text = "0 ms"
        '
        'lblGPUMemTitle
        '
        Me.lblGPUMemTitle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblGPUMemTitle.ForeColor = System.Drawing.Color.White
        Me.lblGPUMemTitle.Name = "lblGPUMemTitle"
        Me.lblGPUMemTitle.Size = New System.Drawing.Size(64, 17)
        Me.lblGPUMemTitle.Text = "GPU Mem:"
        '
        'lblGPUMemValue
        '
        Me.lblGPUMemValue.ForeColor = System.Drawing.Color.White
        Me.lblGPUMemValue.Name = "lblGPUMemValue"
        Me.lblGPUMemValue.Size = New System.Drawing.Size(23, 17)
        Me.lblGPUMemValue.Text = "0%"
        '
        'StatusLabel5
        '
        Me.StatusLabel5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.StatusLabel5.ForeColor = System.Drawing.Color.White
        Me.StatusLabel5.Name = "lblCPUUsageTitle"
        Me.StatusLabel5.Size = New System.Drawing.Size(62, 17)
        Me.StatusLabel5.Text = "CPU calneRel:"
        '
        'StatusLabel6
        '
        Me.StatusLabel6.ForeColor = System.Drawing.Color.White
        Me.StatusLabel6.Name = "lblCPUUsage"
        Me.StatusLabel6.Size = New System.Drawing.Size(26, 17)
        Me.StatusLabel6.Text = "0 %"
        '
        'StatusLabel7
        '
        Me.StatusLabel7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.StatusLabel7.ForeColor = System.Drawing.Color.White
        Me.StatusLabel7.Name = "lblTotalCPUUsageTitle"
        Me.StatusLabel7.Size = New System.Drawing.Size(39, 17)
        Me.StatusLabel7.Text = "Total:"
        '
        'StatusLabel8
        '
        Me.StatusLabel8.ForeColor = System.Drawing.Color.White
        Me.StatusLabel8.Name = "lblTotalCPUUsage"
        Me.StatusLabel8.Size = New System.Drawing.Size(26, 17)
        Me.StatusLabel8.Text = "0 %"
        '
        'PrimaryPanel
        '
        Me.PrimaryPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.PrimaryPanel.Controls.Add(Me.tPlayList)
        Me.PrimaryPanel.Controls.Add(Me.tMultiCorder)
        Me.PrimaryPanel.Controls.Add(Me.tStreaming)
        Me.PrimaryPanel.Controls.Add(Me.tExternal)
        Me.PrimaryPanel.Controls.Add(Me.tRecording)
        Me.PrimaryPanel.Controls.Add(Me.tLeft)
        Me.PrimaryPanel.Controls.Add(Me.tBottomRight)
        Me.PrimaryPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PrimaryPanel.Location = New System.Drawing.Point(0, 690)
        Me.PrimaryPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.PrimaryPanel.Name = "pBottom"
        Me.PrimaryPanel.Size = New System.Drawing.Size(1244, 30)
        Me.PrimaryPanel.TabIndex = 0
        '
        'tPlayList
        '
        Me.tPlayList.ColumnCount = 3
        Me.tPlayList.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tPlayList.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 42.0!))
        Me.tPlayList.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.tPlayList.Controls.Add(Me.cmdPlayListSetup, 1, 0)
        Me.tPlayList.Controls.Add(Me.Button32, 2, 0)
        Me.tPlayList.Dock = System.Windows.Forms.DockStyle.Left
        Me.tPlayList.Location = New System.Drawing.Point(850, 0)
        Me.tPlayList.Margin = New System.Windows.Forms.Padding(1)
        Me.tPlayList.Name = "tPlayList"
        Me.tPlayList.RowCount = 1
        Me.tPlayList.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tPlayList.Size = New System.Drawing.Size(132, 30)
        Me.tPlayList.TabIndex = 124
        '
        'cmdPlayListSetup
        '
        Me.cmdPlayListSetup.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.cmdPlayListSetup.ContextMenuStrip = Me.cmOutputSettings
        Me.cmdPlayListSetup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdPlayListSetup.ActiveImage = Nothing
        Me.cmdPlayListSetup.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdPlayListSetup.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdPlayListSetup.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPlayListSetup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdPlayListSetup.ForeColor = System.Drawing.Color.White
        Me.cmdPlayListSetup.Image = My.Resources.Resources.SettingsIcon
        Me.cmdPlayListSetup.Location = New System.Drawing.Point(21, 1)
        Me.cmdPlayListSetup.Margin = New System.Windows.Forms.Padding(1)
        Me.cmdPlayListSetup.Name = "cmdPlayListSetup"
        Me.cmdPlayListSetup.CornerRadius = 0
        Me.cmdPlayListSetup.Size = New System.Drawing.Size(40, 28)
        Me.cmdPlayListSetup.TabIndex = 31
        Me.cmdPlayListSetup.UseVisualStyleBackColor = False
        '
        'cmOutputSettings
        '
        Me.cmOutputSettings.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.cmOutputSettings.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AUX2ToolStripMenuItem, Me.Output3ToolStripMenuItem, Me.Output4ToolStripMenuItem, Me.SRTToolStripMenuItem, Me.OutputNDISettingsToolStripMenuItem, Me.SettingsToolStripMenuItem})
        Me.cmOutputSettings.Name = "cmFullscreen"
        Me.cmOutputSettings.Size = New System.Drawing.Size(218, 136)
        '
        'AUX2ToolStripMenuItem
        '
        Me.AUX2ToolStripMenuItem.Name = "AUX2ToolStripMenuItem"
        Me.AUX2ToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.AUX2ToolStripMenuItem.Text = "Output 2"
        '
        'Output3ToolStripMenuItem
        '
        Me.Output3ToolStripMenuItem.Name = "Output3ToolStripMenuItem"
        Me.Output3ToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.Output3ToolStripMenuItem.Text = "Output 3"
        '
        'Output4ToolStripMenuItem
        '
        Me.Output4ToolStripMenuItem.Name = "Output4ToolStripMenuItem"
        Me.Output4ToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.Output4ToolStripMenuItem.Text = "Output 4"
        '
        'SRTToolStripMenuItem
        '
        Me.SRTToolStripMenuItem.Name = "SRTToolStripMenuItem"
        Me.SRTToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.SRTToolStripMenuItem.Text = "SRT"
        '
        'OutputNDISettingsToolStripMenuItem
        '
        Me.OutputNDISettingsToolStripMenuItem.Name = "OutputNDISettingsToolStripMenuItem"
        Me.OutputNDISettingsToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.OutputNDISettingsToolStripMenuItem.Text = "Output / NDI / SRT Settings"
        '
        'SettingsToolStripMenuItem
        '
        Me.SettingsToolStripMenuItem.Name = "SettingsToolStripMenuItem"
        Me.SettingsToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.SettingsToolStripMenuItem.Text = "External Output Settings"
        '
        'Button32
        '
        Me.Button32.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.Button32.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button32.ActiveImage = Nothing
        Me.Button32.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.Button32.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.Button32.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button32.ForeColor = System.Drawing.Color.White
        Me.Button32.Location = New System.Drawing.Point(63, 1)
        Me.Button32.Margin = New System.Windows.Forms.Padding(1)
        Me.Button32.Name = "cmdPlaylist"
        Me.Button32.CornerRadius = 0
        Me.Button32.Size = New System.Drawing.Size(68, 28)
        Me.Button32.TabIndex = 32
        Me.Button32.Text = "PlayList"
        Me.Button32.UseVisualStyleBackColor = False
        '
        'tMultiCorder
        '
        Me.tMultiCorder.ColumnCount = 3
        Me.tMultiCorder.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tMultiCorder.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 42.0!))
        Me.tMultiCorder.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 105.0!))
        Me.tMultiCorder.Controls.Add(Me.cmdMultiCorderStartStop, 2, 0)
        Me.tMultiCorder.Controls.Add(Me.cmdMultiCorderSetup, 1, 0)
        Me.tMultiCorder.Dock = System.Windows.Forms.DockStyle.Left
        Me.tMultiCorder.Location = New System.Drawing.Point(683, 0)
        Me.tMultiCorder.Margin = New System.Windows.Forms.Padding(1)
        Me.tMultiCorder.Name = "tMultiCorder"
        Me.tMultiCorder.RowCount = 1
        Me.tMultiCorder.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tMultiCorder.Size = New System.Drawing.Size(167, 30)
        Me.tMultiCorder.TabIndex = 123
        '
        'cmdMultiCorderStartStop
        '
        Me.cmdMultiCorderStartStop.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.cmdMultiCorderStartStop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdMultiCorderStartStop.ActiveImage = Nothing
        Me.cmdMultiCorderStartStop.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdMultiCorderStartStop.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdMultiCorderStartStop.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdMultiCorderStartStop.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdMultiCorderStartStop.ForeColor = System.Drawing.Color.White
        Me.cmdMultiCorderStartStop.Location = New System.Drawing.Point(63, 1)
        Me.cmdMultiCorderStartStop.Margin = New System.Windows.Forms.Padding(1)
        Me.cmdMultiCorderStartStop.Name = "cmdMultiCorderStartStop"
        Me.cmdMultiCorderStartStop.CornerRadius = 0
        Me.cmdMultiCorderStartStop.Size = New System.Drawing.Size(103, 28)
        Me.cmdMultiCorderStartStop.TabIndex = 121
        Me.cmdMultiCorderStartStop.Text = "MultiCorder"
        Me.cmdMultiCorderStartStop.UseVisualStyleBackColor = False
        '
        'cmdMultiCorderSetup
        '
        Me.cmdMultiCorderSetup.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.cmdMultiCorderSetup.ContextMenuStrip = Me.cmOutputSettings
        Me.cmdMultiCorderSetup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdMultiCorderSetup.ActiveImage = Nothing
        Me.cmdMultiCorderSetup.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdMultiCorderSetup.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdMultiCorderSetup.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdMultiCorderSetup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdMultiCorderSetup.ForeColor = System.Drawing.Color.White
        Me.cmdMultiCorderSetup.Image = My.Resources.Resources.SettingsIcon
        Me.cmdMultiCorderSetup.Location = New System.Drawing.Point(21, 1)
        Me.cmdMultiCorderSetup.Margin = New System.Windows.Forms.Padding(1)
        Me.cmdMultiCorderSetup.Name = "cmdMultiCorderSetup"
        Me.cmdMultiCorderSetup.CornerRadius = 0
        Me.cmdMultiCorderSetup.Size = New System.Drawing.Size(40, 28)
        Me.cmdMultiCorderSetup.TabIndex = 31
        Me.cmdMultiCorderSetup.UseVisualStyleBackColor = False
        '
        'tStreaming
        '
        Me.tStreaming.ColumnCount = 3
        Me.tStreaming.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tStreaming.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 42.0!))
        Me.tStreaming.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 75.0!))
        Me.tStreaming.Controls.Add(Me.cmdStreaming, 2, 0)
        Me.tStreaming.Controls.Add(Me.cmdStreamingSetup, 1, 0)
        Me.tStreaming.Dock = System.Windows.Forms.DockStyle.Left
        Me.tStreaming.Location = New System.Drawing.Point(546, 0)
        Me.tStreaming.Margin = New System.Windows.Forms.Padding(1)
        Me.tStreaming.Name = "tStreaming"
        Me.tStreaming.RowCount = 1
        Me.tStreaming.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tStreaming.Size = New System.Drawing.Size(137, 30)
        Me.tStreaming.TabIndex = 122
        '
        'cmdStreaming
        '
        Me.cmdStreaming.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.cmdStreaming.ContextMenuStrip = Me.cmStream
        Me.cmdStreaming.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdStreaming.ActiveImage = Nothing
        Me.cmdStreaming.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdStreaming.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdStreaming.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdStreaming.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdStreaming.ForeColor = System.Drawing.Color.White
        Me.cmdStreaming.Location = New System.Drawing.Point(63, 1)
        Me.cmdStreaming.Margin = New System.Windows.Forms.Padding(1)
        Me.cmdStreaming.Name = "cmdStreaming"
        Me.cmdStreaming.CornerRadius = 0
        Me.cmdStreaming.ShowMenuOnClick = True
        Me.cmdStreaming.Size = New System.Drawing.Size(73, 28)
        Me.cmdStreaming.TabIndex = 121
        Me.cmdStreaming.Text = "Stream"
        Me.cmdStreaming.UseVisualStyleBackColor = False
        '
        'cmStream
        '
        Me.cmStream.Name = "cmStream"
        Me.cmStream.Size = New System.Drawing.Size(61, 4)
        '
        'cmdStreamingSetup
        '
        Me.cmdStreamingSetup.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.cmdStreamingSetup.ContextMenuStrip = Me.cmOutputSettings
        Me.cmdStreamingSetup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdStreamingSetup.ActiveImage = Nothing
        Me.cmdStreamingSetup.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdStreamingSetup.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdStreamingSetup.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdStreamingSetup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdStreamingSetup.ForeColor = System.Drawing.Color.White
        Me.cmdStreamingSetup.Image = My.Resources.Resources.SettingsIcon
        Me.cmdStreamingSetup.Location = New System.Drawing.Point(21, 1)
        Me.cmdStreamingSetup.Margin = New System.Windows.Forms.Padding(1)
        Me.cmdStreamingSetup.Name = "cmdStreamingSetup"
        Me.cmdStreamingSetup.CornerRadius = 0
        Me.cmdStreamingSetup.Size = New System.Drawing.Size(40, 28)
        Me.cmdStreamingSetup.TabIndex = 31
        Me.cmdStreamingSetup.UseVisualStyleBackColor = False
        '
        'tExternal
        '
        Me.tExternal.ColumnCount = 3
        Me.tExternal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 42.0!))
        Me.tExternal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.tExternal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tExternal.Controls.Add(Me.cmdExternal, 0, 0)
        Me.tExternal.Controls.Add(Me.Button21, 1, 0)
        Me.tExternal.Controls.Add(Me.Button22, 2, 0)
        Me.tExternal.Dock = System.Windows.Forms.DockStyle.Left
        Me.tExternal.Location = New System.Drawing.Point(404, 0)
        Me.tExternal.Margin = New System.Windows.Forms.Padding(1)
        Me.tExternal.Name = "tExternal"
        Me.tExternal.RowCount = 1
        Me.tExternal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tExternal.Size = New System.Drawing.Size(142, 30)
        Me.tExternal.TabIndex = 120
        '
        'cmdExternal
        '
        Me.cmdExternal.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.cmdExternal.ContextMenuStrip = Me.cmOutputSettings
        Me.cmdExternal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdExternal.ActiveImage = Nothing
        Me.cmdExternal.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdExternal.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdExternal.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExternal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdExternal.ForeColor = System.Drawing.Color.White
        Me.cmdExternal.Image = My.Resources.Resources.SettingsIcon
        Me.cmdExternal.Location = New System.Drawing.Point(1, 1)
        Me.cmdExternal.Margin = New System.Windows.Forms.Padding(1)
        Me.cmdExternal.Name = "cmdExternal"
        Me.cmdExternal.CornerRadius = 0
        Me.cmdExternal.Size = New System.Drawing.Size(40, 28)
        Me.cmdExternal.TabIndex = 31
        Me.cmdExternal.UseVisualStyleBackColor = False
        '
        'Button21
        '
        Me.Button21.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.Button21.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button21.ActiveImage = Nothing
        Me.Button21.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.Button21.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.Button21.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button21.ForeColor = System.Drawing.Color.White
        Me.Button21.Location = New System.Drawing.Point(43, 1)
        Me.Button21.Margin = New System.Windows.Forms.Padding(1)
        Me.Button21.Name = "cmdDeckLinkRender"
        Me.Button21.CornerRadius = 0
        Me.Button21.Size = New System.Drawing.Size(68, 28)
        Me.Button21.TabIndex = 29
        Me.Button21.Text = "External"
        Me.Button21.UseVisualStyleBackColor = False
        '
        'Button22
        '
        Me.Button22.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.Button22.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button22.ActiveImage = Nothing
        Me.Button22.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.Button22.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.Button22.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button22.ForeColor = System.Drawing.Color.White
        Me.Button22.Location = New System.Drawing.Point(113, 1)
        Me.Button22.Margin = New System.Windows.Forms.Padding(1)
        Me.Button22.Name = "cmdDeckLinkInfo"
        Me.Button22.CornerRadius = 0
        Me.Button22.Size = New System.Drawing.Size(28, 28)
        Me.Button22.TabIndex = 30
        Me.Button22.Text = "i"
        Me.Button22.UseVisualStyleBackColor = False
        Me.Button22.Visible = False
        '
        'tRecording
        '
        Me.tRecording.ColumnCount = 5
        Me.tRecording.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tRecording.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 42.0!))
        Me.tRecording.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.tRecording.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tRecording.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tRecording.Controls.Add(Me.Button17, 1, 0)
        Me.tRecording.Controls.Add(Me.HintLabel, 4, 0)
        Me.tRecording.Controls.Add(Me.Button23, 3, 0)
        Me.tRecording.Controls.Add(Me.Button18, 2, 0)
        Me.tRecording.Dock = System.Windows.Forms.DockStyle.Left
        Me.tRecording.Location = New System.Drawing.Point(122, 0)
        Me.tRecording.Margin = New System.Windows.Forms.Padding(1)
        Me.tRecording.Name = "tRecording"
        Me.tRecording.RowCount = 1
        Me.tRecording.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tRecording.Size = New System.Drawing.Size(282, 30)
        Me.tRecording.TabIndex = 120
        '
        'Button17
        '
        Me.Button17.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.Button17.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button17.ActiveImage = Nothing
        Me.Button17.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.Button17.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.Button17.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button17.ForeColor = System.Drawing.Color.White
        Me.Button17.Image = My.Resources.Resources.SettingsIcon
        Me.Button17.Location = New System.Drawing.Point(21, 1)
        Me.Button17.Margin = New System.Windows.Forms.Padding(1)
        Me.Button17.Name = "cmdRecSetup"
        Me.Button17.CornerRadius = 0
        Me.Button17.Size = New System.Drawing.Size(40, 28)
        Me.Button17.TabIndex = 119
        Me.Button17.UseVisualStyleBackColor = False
        '
        'Button23
        '
        Me.Button23.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.Button23.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button23.ActiveImage = Nothing
        Me.Button23.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.Button23.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.Button23.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button23.ForeColor = System.Drawing.Color.White
        Me.Button23.Location = New System.Drawing.Point(133, 1)
        Me.Button23.Margin = New System.Windows.Forms.Padding(1)
        Me.Button23.Name = "cmdRecInfo"
        Me.Button23.CornerRadius = 0
        Me.Button23.Size = New System.Drawing.Size(28, 28)
        Me.Button23.TabIndex = 28
        Me.Button23.Text = "i"
        Me.Button23.UseVisualStyleBackColor = False
        Me.Button23.Visible = False
        '
        'Button18
        '
        Me.Button18.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.Button18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button18.ActiveImage = Nothing
        Me.Button18.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.Button18.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.Button18.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button18.ForeColor = System.Drawing.Color.White
        Me.Button18.Location = New System.Drawing.Point(63, 1)
        Me.Button18.Margin = New System.Windows.Forms.Padding(1)
        Me.Button18.Name = "cmdRecStartStop"
        Me.Button18.CornerRadius = 0
        Me.Button18.Size = New System.Drawing.Size(68, 28)
        Me.Button18.TabIndex = 27
        Me.Button18.Text = "Record"
        Me.Button18.UseVisualStyleBackColor = False
        Me.Button18.Visible = False
        '
        'tLeft
        '
        Me.tLeft.ColumnCount = 1
        Me.tLeft.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tLeft.Controls.Add(Me.Button14, 0, 0)
        Me.tLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.tLeft.Location = New System.Drawing.Point(0, 0)
        Me.tLeft.Margin = New System.Windows.Forms.Padding(1)
        Me.tLeft.Name = "tLeft"
        Me.tLeft.RowCount = 1
        Me.tLeft.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tLeft.Size = New System.Drawing.Size(122, 30)
        Me.tLeft.TabIndex = 121
        '
        'Button14
        '
        Me.Button14.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.Button14.ContextMenuStrip = Me.cmAddInput
        Me.Button14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button14.ActiveImage = Nothing
        Me.Button14.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.Button14.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.Button14.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button14.ForeColor = System.Drawing.Color.White
        Me.Button14.Location = New System.Drawing.Point(1, 1)
        Me.Button14.Margin = New System.Windows.Forms.Padding(1)
        Me.Button14.Name = "cmdAddInput"
        Me.Button14.CornerRadius = 0
        Me.Button14.ShowMenuOnClick = True
        Me.Button14.Size = New System.Drawing.Size(120, 28)
        Me.Button14.TabIndex = 25
        Me.Button14.Text = "Add Input"
        Me.Button14.UseVisualStyleBackColor = False
        '
        'cmAddInput
        '
        Me.cmAddInput.Name = "cmAddInput"
        Me.cmAddInput.Size = New System.Drawing.Size(61, 4)
        '
        'tBottomRight
        '
        Me.tBottomRight.ColumnCount = 6
        Me.tBottomRight.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 75.0!))
        Me.tBottomRight.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 29.0!))
        Me.tBottomRight.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 29.0!))
        Me.tBottomRight.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 29.0!))
        Me.tBottomRight.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 29.0!))
        Me.tBottomRight.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.tBottomRight.Controls.Add(Me.cmdDataSources, 1, 0)
        Me.tBottomRight.Controls.Add(Me.Button34, 5, 0)
        Me.tBottomRight.Controls.Add(Me.Button36, 4, 0)
        Me.tBottomRight.Controls.Add(Me.cmdStatistics, 2, 0)
        Me.tBottomRight.Controls.Add(Me.Button33, 3, 0)
        Me.tBottomRight.Controls.Add(Me.Button26, 0, 0)
        Me.tBottomRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.tBottomRight.Location = New System.Drawing.Point(1018, 0)
        Me.tBottomRight.Margin = New System.Windows.Forms.Padding(1)
        Me.tBottomRight.Name = "tBottomRight"
        Me.tBottomRight.RowCount = 1
        Me.tBottomRight.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tBottomRight.Size = New System.Drawing.Size(226, 30)
        Me.tBottomRight.TabIndex = 0
        '
        'cmdDataSources
        '
        Me.cmdDataSources.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.cmdDataSources.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdDataSources.ActiveImage = Nothing
        Me.cmdDataSources.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdDataSources.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdDataSources.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDataSources.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdDataSources.ForeColor = System.Drawing.Color.White
        Me.cmdDataSources.Image = CType(resources.GetObject("cmdDataSources.Image"), System.Drawing.Image)
        Me.cmdDataSources.Location = New System.Drawing.Point(76, 1)
        Me.cmdDataSources.Margin = New System.Windows.Forms.Padding(1)
        Me.cmdDataSources.Name = "cmdDataSources"
        Me.cmdDataSources.CornerRadius = 0
        Me.cmdDataSources.Size = New System.Drawing.Size(27, 28)
        Me.cmdDataSources.TabIndex = 122
        Me.cmdDataSources.UseVisualStyleBackColor = False
        '
        'Button34
        '
        Me.Button34.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.Button34.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button34.ActiveImage = Nothing
        Me.Button34.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.Button34.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.Button34.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button34.ForeColor = System.Drawing.Color.White
        Me.Button34.Image = CType(resources.GetObject("cmdLock.Image"), System.Drawing.Image)
        Me.Button34.Location = New System.Drawing.Point(192, 1)
        Me.Button34.Margin = New System.Windows.Forms.Padding(1)
        Me.Button34.Name = "cmdLock"
        Me.Button34.CornerRadius = 0
        Me.Button34.Size = New System.Drawing.Size(33, 28)
        Me.Button34.TabIndex = 118
        Me.Button34.UseVisualStyleBackColor = False
        '
        'Button36
        '
        Me.Button36.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.Button36.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button36.ActiveImage = Nothing
        Me.Button36.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.Button36.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.Button36.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button36.ForeColor = System.Drawing.Color.White
        Me.Button36.Image = My.Resources.Resources.PhotoIcon
        Me.Button36.Location = New System.Drawing.Point(163, 1)
        Me.Button36.Margin = New System.Windows.Forms.Padding(1)
        Me.Button36.Name = "cmdPhoto"
        Me.Button36.CornerRadius = 0
        Me.Button36.Size = New System.Drawing.Size(27, 28)
        Me.Button36.TabIndex = 119
        Me.Button36.UseVisualStyleBackColor = False
        '
        'cmdStatistics
        '
        Me.cmdStatistics.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.cmdStatistics.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdStatistics.ActiveImage = Nothing
        Me.cmdStatistics.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdStatistics.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdStatistics.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdStatistics.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdStatistics.ForeColor = System.Drawing.Color.White
        Me.cmdStatistics.Image = CType(resources.GetObject("cmdStatistics.Image"), System.Drawing.Image)
        Me.cmdStatistics.Location = New System.Drawing.Point(105, 1)
        Me.cmdStatistics.Margin = New System.Windows.Forms.Padding(1)
        Me.cmdStatistics.Name = "cmdStatistics"
        Me.cmdStatistics.CornerRadius = 0
        Me.cmdStatistics.Size = New System.Drawing.Size(27, 28)
        Me.cmdStatistics.TabIndex = 121
        Me.cmdStatistics.UseVisualStyleBackColor = False
        '
        'Button33
        '
        Me.Button33.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.Button33.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button33.ActiveImage = Nothing
        Me.Button33.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.Button33.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.Button33.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button33.ForeColor = System.Drawing.Color.White
        Me.Button33.Image = CType(resources.GetObject("cmdShortcuts.Image"), System.Drawing.Image)
        Me.Button33.Location = New System.Drawing.Point(134, 1)
        Me.Button33.Margin = New System.Windows.Forms.Padding(1)
        Me.Button33.Name = "cmdShortcuts"
        Me.Button33.CornerRadius = 0
        Me.Button33.Size = New System.Drawing.Size(27, 28)
        Me.Button33.TabIndex = 117
        Me.Button33.UseVisualStyleBackColor = False
        '
        'Button26
        '
        Me.Button26.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.Button26.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button26.ActiveImage = Nothing
        Me.Button26.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.Button26.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.Button26.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button26.ForeColor = System.Drawing.Color.White
        Me.Button26.Location = New System.Drawing.Point(1, 1)
        Me.Button26.Margin = New System.Windows.Forms.Padding(1)
        Me.Button26.Name = "cmdOverlaySettings"
        Me.Button26.CornerRadius = 0
        Me.Button26.Size = New System.Drawing.Size(73, 28)
        Me.Button26.TabIndex = 34
        Me.Button26.Text = "Overlay"
        Me.Button26.UseVisualStyleBackColor = False
        '
        'PrimaryLayout
        '
        Me.PrimaryLayout.ColumnCount = 3
        Me.PrimaryLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.PrimaryLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
        Me.PrimaryLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.PrimaryLayout.Controls.Add(Me.SecondaryPanel, 2, 0)
        Me.PrimaryLayout.Controls.Add(Me.TertiaryPanel, 1, 0)
        Me.PrimaryLayout.Controls.Add(Me.QuaternaryPanel, 0, 0)
        Me.PrimaryLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrimaryLayout.Location = New System.Drawing.Point(0, 28)
        Me.PrimaryLayout.Margin = New System.Windows.Forms.Padding(0)
        Me.PrimaryLayout.Name = "tMiddleLayout"
        Me.PrimaryLayout.RowCount = 1
        Me.PrimaryLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PrimaryLayout.Size = New System.Drawing.Size(1244, 403)
        Me.PrimaryLayout.TabIndex = 121
        '
        'SecondaryPanel
        '
        Me.SecondaryPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.SecondaryPanel.Controls.Add(Me.pctRGBPreview)
        Me.SecondaryPanel.Controls.Add(Me.pctSafeAreaPreview)
        Me.SecondaryPanel.Controls.Add(Me.pctOutputSettings)
        Me.SecondaryPanel.Controls.Add(Me.TertiaryLayout)
        Me.SecondaryPanel.Controls.Add(Me.SubtitleLabel)
        Me.SecondaryPanel.Controls.Add(Me.DisplayCanvas)
        Me.SecondaryPanel.Controls.Add(Me.Button31)
        Me.SecondaryPanel.Controls.Add(Me.pPaddingMainLeft)
        Me.SecondaryPanel.Controls.Add(Me.pPaddingMainRight)
        Me.SecondaryPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SecondaryPanel.Location = New System.Drawing.Point(684, 0)
        Me.SecondaryPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.SecondaryPanel.Name = "pOutputHolder"
        Me.SecondaryPanel.Size = New System.Drawing.Size(560, 403)
        Me.SecondaryPanel.TabIndex = 122
        '
        'pctRGBPreview
        '
        Me.pctRGBPreview.Image = My.Resources.Resources.RGBIcon
        Me.pctRGBPreview.Location = New System.Drawing.Point(468, 335)
        Me.pctRGBPreview.Name = "pctRGBPreview"
        Me.pctRGBPreview.Size = New System.Drawing.Size(23, 21)
        Me.pctRGBPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pctRGBPreview.TabIndex = 123
        Me.pctRGBPreview.TabStop = False
        '
        'pctSafeAreaPreview
        '
        Me.pctSafeAreaPreview.Image = My.Resources.Resources.SafeAreaIcon
        Me.pctSafeAreaPreview.Location = New System.Drawing.Point(497, 336)
        Me.pctSafeAreaPreview.Name = "pctSafeAreaPreview"
        Me.pctSafeAreaPreview.Size = New System.Drawing.Size(23, 21)
        Me.pctSafeAreaPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pctSafeAreaPreview.TabIndex = 122
        Me.pctSafeAreaPreview.TabStop = False
        '
        'pctOutputSettings
        '
        Me.pctOutputSettings.Image = My.Resources.Resources.SettingsIcon
        Me.pctOutputSettings.Location = New System.Drawing.Point(526, 335)
        Me.pctOutputSettings.Name = "pctOutputSettings"
        Me.pctOutputSettings.Size = New System.Drawing.Size(23, 21)
        Me.pctOutputSettings.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pctOutputSettings.TabIndex = 121
        Me.pctOutputSettings.TabStop = False
        '
        'TertiaryLayout
        '
        Me.TertiaryLayout.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.TertiaryLayout.ColumnCount = 5
        Me.TertiaryLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TertiaryLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 69.0!))
        Me.TertiaryLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.TertiaryLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.TertiaryLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.TertiaryLayout.Controls.Add(Me.cmdNextM, 3, 0)
        Me.TertiaryLayout.Controls.Add(Me.Button28, 2, 0)
        Me.TertiaryLayout.Controls.Add(Me.Button10, 4, 0)
        Me.TertiaryLayout.Controls.Add(Me.SecondarySource, 0, 0)
        Me.TertiaryLayout.Controls.Add(Me.Button11, 1, 0)
        Me.TertiaryLayout.Dock = System.Windows.Forms.DockStyle.Top
        Me.TertiaryLayout.Location = New System.Drawing.Point(0, 360)
        Me.TertiaryLayout.Margin = New System.Windows.Forms.Padding(0)
        Me.TertiaryLayout.Name = "tOutputControls"
        Me.TertiaryLayout.RowCount = 1
        Me.TertiaryLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TertiaryLayout.Size = New System.Drawing.Size(560, 40)
        Me.TertiaryLayout.TabIndex = 1
        '
        'cmdNextM
        '
        Me.cmdNextM.BackColor = System.Drawing.Color.DodgerBlue
        Me.cmdNextM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdNextM.ActiveImage = Nothing
        Me.cmdNextM.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdNextM.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdNextM.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdNextM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdNextM.ForeColor = System.Drawing.Color.White
        Me.cmdNextM.Image = My.Resources.Resources.NextIcon
        Me.cmdNextM.Location = New System.Drawing.Point(473, 3)
        Me.cmdNextM.Name = "cmdNextM"
        Me.cmdNextM.CornerRadius = 0
        Me.cmdNextM.Size = New System.Drawing.Size(39, 34)
        Me.cmdNextM.TabIndex = 24
        Me.cmdNextM.UseVisualStyleBackColor = False
        '
        'Button28
        '
        Me.Button28.BackColor = System.Drawing.Color.DodgerBlue
        Me.Button28.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button28.ActiveImage = Nothing
        Me.Button28.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button28.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button28.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button28.ForeColor = System.Drawing.Color.White
        Me.Button28.Image = My.Resources.Resources.BackIcon
        Me.Button28.Location = New System.Drawing.Point(428, 3)
        Me.Button28.Name = "cmdBackM"
        Me.Button28.CornerRadius = 0
        Me.Button28.Size = New System.Drawing.Size(39, 34)
        Me.Button28.TabIndex = 23
        Me.Button28.UseVisualStyleBackColor = False
        '
        'Button10
        '
        Me.Button10.BackColor = System.Drawing.Color.DodgerBlue
        Me.Button10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button10.ActiveImage = Nothing
        Me.Button10.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button10.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button10.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button10.ForeColor = System.Drawing.Color.White
        Me.Button10.Image = CType(resources.GetObject("cmdPlayM.Image"), System.Drawing.Image)
        Me.Button10.Location = New System.Drawing.Point(518, 3)
        Me.Button10.Name = "cmdPlayM"
        Me.Button10.CornerRadius = 0
        Me.Button10.Size = New System.Drawing.Size(39, 34)
        Me.Button10.TabIndex = 24
        Me.Button10.UseVisualStyleBackColor = False
        '
        'SecondarySource
        '
        Me.SecondarySource.TickColor = System.Drawing.Color.DarkGray
        Me.SecondarySource.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SecondarySource.SmallStep = 1
        Me.SecondarySource.Location = New System.Drawing.Point(3, 3)
        Me.SecondarySource.MaxValue = 100
        Me.SecondarySource.MinValue = 0
        Me.SecondarySource.Name = "tBarM"
        Me.SecondarySource.BarOrientation = System.Windows.Forms.Orientation.Horizontal
        Me.SecondarySource.Reversed = False
        Me.SecondarySource.CurrentValue = 0
        Me.SecondarySource.StartValue = 0
        Me.SecondarySource.Size = New System.Drawing.Size(350, 34)
        Me.SecondarySource.LargeStep = 10
        Me.SecondarySource.TabIndex = 74
        Me.SecondarySource.BarColor = System.Drawing.Color.DarkGray
        Me.SecondarySource.TickSpacing = 60
        Me.SecondarySource.TickMarkStyle = System.Windows.Forms.TickStyle.TopLeft
        Me.SecondarySource.MarkerValue = 0
        '
        'Button11
        '
        Me.Button11.BackColor = System.Drawing.Color.DodgerBlue
        Me.Button11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button11.ActiveImage = Nothing
        Me.Button11.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button11.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button11.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button11.ForeColor = System.Drawing.Color.White
        Me.Button11.Location = New System.Drawing.Point(359, 3)
        Me.Button11.Name = "cmdRestartM"
        Me.Button11.CornerRadius = 0
        Me.Button11.Size = New System.Drawing.Size(63, 34)
        Me.Button11.TabIndex = 22
        Me.Button11.Text = "Restart"
        Me.Button11.UseVisualStyleBackColor = False
        '
        'SubtitleLabel
        '
        Me.SubtitleLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.SubtitleLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SubtitleLabel.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SubtitleLabel.ForeColor = System.Drawing.Color.White
        Me.SubtitleLabel.Location = New System.Drawing.Point(0, 330)
        Me.SubtitleLabel.Name = "lblPositionM"
        Me.SubtitleLabel.Size = New System.Drawing.Size(560, 30)
        Me.SubtitleLabel.TabIndex = 111
        Me.SubtitleLabel.Text = "00:00"
        Me.SubtitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DisplayCanvas
        '
        Me.DisplayCanvas.BackColor = System.Drawing.Color.Black
        Me.DisplayCanvas.Dock = System.Windows.Forms.DockStyle.Top
        Me.DisplayCanvas.Location = New System.Drawing.Point(0, 26)
        Me.DisplayCanvas.Name = "pMain"
        Me.DisplayCanvas.Size = New System.Drawing.Size(560, 304)
        Me.DisplayCanvas.TabIndex = 2
        Me.DisplayCanvas.TabStop = False
        '
        'Button31
        '
        Me.Button31.BackColor = System.Drawing.Color.DarkGreen
        Me.Button31.Dock = System.Windows.Forms.DockStyle.Top
        Me.Button31.ActiveImage = Nothing
        Me.Button31.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button31.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button31.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button31.ForeColor = System.Drawing.Color.White
        Me.Button31.OptionOffset = 0
        Me.Button31.Location = New System.Drawing.Point(0, 0)
        Me.Button31.Name = "kOutputTop"
        Me.Button31.SelectedOption = 0
        Me.Button31.CornerRadius = 0
        Me.Button31.Size = New System.Drawing.Size(560, 26)
        Me.Button31.TabIndex = 112
        Me.Button31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button31.UseMnemonic = False
        Me.Button31.UseVisualStyleBackColor = False
        '
        'pPaddingMainLeft
        '
        Me.pPaddingMainLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pPaddingMainLeft.Location = New System.Drawing.Point(0, 0)
        Me.pPaddingMainLeft.Name = "pPaddingMainLeft"
        Me.pPaddingMainLeft.Size = New System.Drawing.Size(0, 403)
        Me.pPaddingMainLeft.TabIndex = 115
        '
        'pPaddingMainRight
        '
        Me.pPaddingMainRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.pPaddingMainRight.Location = New System.Drawing.Point(560, 0)
        Me.pPaddingMainRight.Name = "pPaddingMainRight"
        Me.pPaddingMainRight.Size = New System.Drawing.Size(0, 403)
        Me.pPaddingMainRight.TabIndex = 116
        '
        'TertiaryPanel
        '
        Me.TertiaryPanel.Controls.Add(Me.pProductionClocks)
        Me.TertiaryPanel.Controls.Add(Me.pOverlay)
        Me.TertiaryPanel.Controls.Add(Me.Button35)
        Me.TertiaryPanel.Controls.Add(Me.PlaybackEngine)
        Me.TertiaryPanel.Controls.Add(Me.Overlay1)
        Me.TertiaryPanel.Controls.Add(Me.Overlay2)
        Me.TertiaryPanel.Controls.Add(Me.Button19)
        Me.TertiaryPanel.Controls.Add(Me.Button3)
        Me.TertiaryPanel.Controls.Add(Me.Button4)
        Me.TertiaryPanel.Controls.Add(Me.Button5)
        Me.TertiaryPanel.Controls.Add(Me.Button15)
        Me.TertiaryPanel.Controls.Add(Me.Button16)
        Me.TertiaryPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TertiaryPanel.Location = New System.Drawing.Point(563, 3)
        Me.TertiaryPanel.Name = "pMiddleHolder"
        Me.TertiaryPanel.Size = New System.Drawing.Size(118, 397)
        Me.TertiaryPanel.TabIndex = 123
        '
        'pProductionClocks
        '
        Me.pProductionClocks.Location = New System.Drawing.Point(0, 400)
        Me.pProductionClocks.Name = "pProductionClocks"
        Me.pProductionClocks.Size = New System.Drawing.Size(118, 110)
        Me.pProductionClocks.TabIndex = 26
        Me.pProductionClocks.TabStop = False
        Me.pProductionClocks.Visible = False
        '
        'pOverlay
        '
        Me.pOverlay.Controls.Add(Me.cmdO1)
        Me.pOverlay.Controls.Add(Me.cmdO4)
        Me.pOverlay.Controls.Add(Me.cmdO2)
        Me.pOverlay.Controls.Add(Me.cmdO3)
        Me.pOverlay.Location = New System.Drawing.Point(1, 295)
        Me.pOverlay.Margin = New System.Windows.Forms.Padding(0)
        Me.pOverlay.Name = "pOverlay"
        Me.pOverlay.Size = New System.Drawing.Size(100, 23)
        Me.pOverlay.TabIndex = 25
        '
        'cmdO1
        '
        Me.cmdO1.BackColor = System.Drawing.Color.DodgerBlue
        Me.cmdO1.ActiveImage = Nothing
        Me.cmdO1.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdO1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdO1.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdO1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdO1.ForeColor = System.Drawing.Color.White
        Me.cmdO1.Location = New System.Drawing.Point(1, 0)
        Me.cmdO1.Name = "cmdO1"
        Me.cmdO1.CornerRadius = 0
        Me.cmdO1.Size = New System.Drawing.Size(23, 23)
        Me.cmdO1.TabIndex = 21
        Me.cmdO1.Text = "1"
        Me.cmdO1.UseVisualStyleBackColor = False
        '
        'cmdO4
        '
        Me.cmdO4.BackColor = System.Drawing.Color.DodgerBlue
        Me.cmdO4.ActiveImage = Nothing
        Me.cmdO4.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdO4.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdO4.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdO4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdO4.ForeColor = System.Drawing.Color.White
        Me.cmdO4.Location = New System.Drawing.Point(76, 0)
        Me.cmdO4.Name = "cmdO4"
        Me.cmdO4.CornerRadius = 0
        Me.cmdO4.Size = New System.Drawing.Size(23, 23)
        Me.cmdO4.TabIndex = 24
        Me.cmdO4.Text = "4"
        Me.cmdO4.UseVisualStyleBackColor = False
        '
        'cmdO2
        '
        Me.cmdO2.BackColor = System.Drawing.Color.DodgerBlue
        Me.cmdO2.ActiveImage = Nothing
        Me.cmdO2.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdO2.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdO2.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdO2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdO2.ForeColor = System.Drawing.Color.White
        Me.cmdO2.Location = New System.Drawing.Point(26, 0)
        Me.cmdO2.Name = "cmdO2"
        Me.cmdO2.CornerRadius = 0
        Me.cmdO2.Size = New System.Drawing.Size(23, 23)
        Me.cmdO2.TabIndex = 22
        Me.cmdO2.Text = "2"
        Me.cmdO2.UseVisualStyleBackColor = False
        '
        'cmdO3
        '
        Me.cmdO3.BackColor = System.Drawing.Color.DodgerBlue
        Me.cmdO3.ActiveImage = Nothing
        Me.cmdO3.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdO3.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdO3.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdO3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdO3.ForeColor = System.Drawing.Color.White
        Me.cmdO3.Location = New System.Drawing.Point(51, 0)
        Me.cmdO3.Name = "cmdO3"
        Me.cmdO3.CornerRadius = 0
        Me.cmdO3.Size = New System.Drawing.Size(23, 23)
        Me.cmdO3.TabIndex = 23
        Me.cmdO3.Text = "3"
        Me.cmdO3.UseVisualStyleBackColor = False
        '
        'Button35
        '
        Me.Button35.BackColor = System.Drawing.Color.DodgerBlue
        Me.Button35.ActiveImage = Nothing
        Me.Button35.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button35.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button35.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button35.ForeColor = System.Drawing.Color.White
        Me.Button35.Location = New System.Drawing.Point(2, 249)
        Me.Button35.Name = "cmdFTB"
        Me.Button35.CornerRadius = 0
        Me.Button35.Size = New System.Drawing.Size(98, 35)
        Me.Button35.TabIndex = 20
        Me.Button35.Text = "FTB"
        Me.Button35.UseVisualStyleBackColor = False
        '
        'PlaybackEngine
        '
        Me.PlaybackEngine.ForeColor = System.Drawing.Color.DodgerBlue
        Me.PlaybackEngine.Location = New System.Drawing.Point(0, 328)
        Me.PlaybackEngine.Name = "UiFader1"
        Me.PlaybackEngine.Size = New System.Drawing.Size(117, 60)
        Me.PlaybackEngine.TabIndex = 17
        Me.PlaybackEngine.Value = 0
        '
        'Overlay1
        '
        Me.Overlay1.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Overlay1.Vertical = True
        Me.Overlay1.Location = New System.Drawing.Point(110, 3)
        Me.Overlay1.Name = "pVURight"
        Me.Overlay1.Level = 0
        Me.Overlay1.ShowPeak = False
        Me.Overlay1.Size = New System.Drawing.Size(4, 282)
        Me.Overlay1.TabIndex = 19
        Me.Overlay1.Visible = False
        '
        'Overlay2
        '
        Me.Overlay2.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Overlay2.Vertical = True
        Me.Overlay2.Location = New System.Drawing.Point(105, 3)
        Me.Overlay2.Name = "pVULeft"
        Me.Overlay2.Level = 0
        Me.Overlay2.ShowPeak = False
        Me.Overlay2.Size = New System.Drawing.Size(4, 282)
        Me.Overlay2.TabIndex = 18
        Me.Overlay2.Visible = False
        '
        'Button19
        '
        Me.Button19.BackColor = System.Drawing.Color.DodgerBlue
        Me.Button19.ActiveImage = Nothing
        Me.Button19.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button19.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button19.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button19.ForeColor = System.Drawing.Color.White
        Me.Button19.Location = New System.Drawing.Point(2, 3)
        Me.Button19.Name = "cmdQuickPlay"
        Me.Button19.CornerRadius = 0
        Me.Button19.Size = New System.Drawing.Size(98, 35)
        Me.Button19.TabIndex = 11
        Me.Button19.Text = "Quick Play"
        Me.Button19.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.DodgerBlue
        Me.Button3.ActiveImage = Nothing
        Me.Button3.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button3.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button3.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button3.ForeColor = System.Drawing.Color.White
        Me.Button3.Location = New System.Drawing.Point(2, 44)
        Me.Button3.Name = "cmdCut"
        Me.Button3.CornerRadius = 0
        Me.Button3.Size = New System.Drawing.Size(98, 35)
        Me.Button3.TabIndex = 12
        Me.Button3.Text = "Cut"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.DodgerBlue
        Me.Button4.ContextMenuStrip = Me.cmFade
        Me.Button4.ActiveImage = Nothing
        Me.Button4.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button4.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button4.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button4.ForeColor = System.Drawing.Color.White
        Me.Button4.Location = New System.Drawing.Point(2, 85)
        Me.Button4.Name = "cmdFade"
        Me.Button4.CornerRadius = 0
        Me.Button4.ShowMenuOnClick = False
        Me.Button4.Size = New System.Drawing.Size(98, 35)
        Me.Button4.TabIndex = 13
        Me.Button4.Text = "Fade"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'cmFade
        '
        Me.cmFade.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.cmFade.Name = "cmEffect"
        Me.cmFade.Size = New System.Drawing.Size(61, 4)
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.DodgerBlue
        Me.Button5.ContextMenuStrip = Me.ContextMenu
        Me.Button5.ActiveImage = Nothing
        Me.Button5.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button5.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button5.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button5.ForeColor = System.Drawing.Color.White
        Me.Button5.Location = New System.Drawing.Point(2, 208)
        Me.Button5.Name = "cmdEffect"
        Me.Button5.CornerRadius = 0
        Me.Button5.ShowMenuOnClick = False
        Me.Button5.Size = New System.Drawing.Size(98, 35)
        Me.Button5.TabIndex = 16
        Me.Button5.Text = "Zoom"
        Me.Button5.UseVisualStyleBackColor = False
        '
        'ContextMenu
        '
        Me.ContextMenu.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ContextMenu.Name = "cmEffect"
        Me.ContextMenu.Size = New System.Drawing.Size(61, 4)
        '
        'Button15
        '
        Me.Button15.BackColor = System.Drawing.Color.DodgerBlue
        Me.Button15.ContextMenuStrip = Me.cmFade2
        Me.Button15.ActiveImage = Nothing
        Me.Button15.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button15.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button15.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button15.ForeColor = System.Drawing.Color.White
        Me.Button15.Location = New System.Drawing.Point(2, 126)
        Me.Button15.Name = "cmdFade2"
        Me.Button15.CornerRadius = 0
        Me.Button15.ShowMenuOnClick = False
        Me.Button15.Size = New System.Drawing.Size(98, 35)
        Me.Button15.TabIndex = 14
        Me.Button15.Text = "Wipe"
        Me.Button15.UseVisualStyleBackColor = False
        '
        'cmFade2
        '
        Me.cmFade2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.cmFade2.Name = "cmEffect"
        Me.cmFade2.Size = New System.Drawing.Size(61, 4)
        '
        'Button16
        '
        Me.Button16.BackColor = System.Drawing.Color.DodgerBlue
        Me.Button16.ContextMenuStrip = Me.cmFade4
        Me.Button16.ActiveImage = Nothing
        Me.Button16.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button16.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button16.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button16.ForeColor = System.Drawing.Color.White
        Me.Button16.Location = New System.Drawing.Point(2, 167)
        Me.Button16.Name = "cmdFade4"
        Me.Button16.CornerRadius = 0
        Me.Button16.ShowMenuOnClick = False
        Me.Button16.Size = New System.Drawing.Size(98, 35)
        Me.Button16.TabIndex = 15
        Me.Button16.Text = "Slide"
        Me.Button16.UseVisualStyleBackColor = False
        '
        'cmFade4
        '
        Me.cmFade4.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.cmFade4.Name = "cmEffect"
        Me.cmFade4.Size = New System.Drawing.Size(61, 4)
        '
        'QuaternaryPanel
        '
        Me.QuaternaryPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.QuaternaryPanel.Controls.Add(Me.SecondaryLayout)
        Me.QuaternaryPanel.Controls.Add(Me.InfoLabel)
        Me.QuaternaryPanel.Controls.Add(Me.PreviewCanvas)
        Me.QuaternaryPanel.Controls.Add(Me.Button30)
        Me.QuaternaryPanel.Controls.Add(Me.pPaddingPreviewRight)
        Me.QuaternaryPanel.Controls.Add(Me.pPaddingPreviewLeft)
        Me.QuaternaryPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.QuaternaryPanel.Location = New System.Drawing.Point(0, 0)
        Me.QuaternaryPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.QuaternaryPanel.Name = "pPreviewHolder"
        Me.QuaternaryPanel.Size = New System.Drawing.Size(560, 403)
        Me.QuaternaryPanel.TabIndex = 124
        '
        'SecondaryLayout
        '
        Me.SecondaryLayout.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.SecondaryLayout.ColumnCount = 5
        Me.SecondaryLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.SecondaryLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 69.0!))
        Me.SecondaryLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.SecondaryLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.SecondaryLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.SecondaryLayout.Controls.Add(Me.cmdNext, 3, 0)
        Me.SecondaryLayout.Controls.Add(Me.Button29, 2, 0)
        Me.SecondaryLayout.Controls.Add(Me.Button2, 4, 0)
        Me.SecondaryLayout.Controls.Add(Me.PrimarySource, 0, 0)
        Me.SecondaryLayout.Controls.Add(Me.Button1, 1, 0)
        Me.SecondaryLayout.Dock = System.Windows.Forms.DockStyle.Top
        Me.SecondaryLayout.Location = New System.Drawing.Point(0, 360)
        Me.SecondaryLayout.Margin = New System.Windows.Forms.Padding(0)
        Me.SecondaryLayout.Name = "tPreviewControls"
        Me.SecondaryLayout.RowCount = 1
        Me.SecondaryLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.SecondaryLayout.Size = New System.Drawing.Size(560, 40)
        Me.SecondaryLayout.TabIndex = 0
        '
        'cmdNext
        '
        Me.cmdNext.BackColor = System.Drawing.Color.DodgerBlue
        Me.cmdNext.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdNext.ActiveImage = Nothing
        Me.cmdNext.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdNext.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdNext.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdNext.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdNext.ForeColor = System.Drawing.Color.White
        Me.cmdNext.Image = My.Resources.Resources.NextIcon
        Me.cmdNext.Location = New System.Drawing.Point(473, 3)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.CornerRadius = 0
        Me.cmdNext.Size = New System.Drawing.Size(39, 34)
        Me.cmdNext.TabIndex = 25
        Me.cmdNext.UseVisualStyleBackColor = False
        '
        'Button29
        '
        Me.Button29.BackColor = System.Drawing.Color.DodgerBlue
        Me.Button29.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button29.ActiveImage = Nothing
        Me.Button29.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button29.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button29.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button29.ForeColor = System.Drawing.Color.White
        Me.Button29.Image = My.Resources.Resources.BackIcon
        Me.Button29.Location = New System.Drawing.Point(428, 3)
        Me.Button29.Name = "cmdBack"
        Me.Button29.CornerRadius = 0
        Me.Button29.Size = New System.Drawing.Size(39, 34)
        Me.Button29.TabIndex = 20
        Me.Button29.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.DodgerBlue
        Me.Button2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button2.ActiveImage = Nothing
        Me.Button2.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button2.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button2.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button2.ForeColor = System.Drawing.Color.White
        Me.Button2.Image = CType(resources.GetObject("cmdPlay.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(518, 3)
        Me.Button2.Name = "cmdPlay"
        Me.Button2.CornerRadius = 0
        Me.Button2.Size = New System.Drawing.Size(39, 34)
        Me.Button2.TabIndex = 21
        Me.Button2.UseVisualStyleBackColor = False
        '
        'PrimarySource
        '
        Me.PrimarySource.TickColor = System.Drawing.Color.DarkGray
        Me.PrimarySource.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrimarySource.SmallStep = 1
        Me.PrimarySource.Location = New System.Drawing.Point(3, 3)
        Me.PrimarySource.MaxValue = 100
        Me.PrimarySource.MinValue = 0
        Me.PrimarySource.Name = "tBar"
        Me.PrimarySource.BarOrientation = System.Windows.Forms.Orientation.Horizontal
        Me.PrimarySource.Reversed = False
        Me.PrimarySource.CurrentValue = 0
        Me.PrimarySource.StartValue = 0
        Me.PrimarySource.Size = New System.Drawing.Size(350, 34)
        Me.PrimarySource.LargeStep = 10
        Me.PrimarySource.TabIndex = 18
        Me.PrimarySource.BarColor = System.Drawing.Color.DarkGray
        Me.PrimarySource.TickSpacing = 60
        Me.PrimarySource.TickMarkStyle = System.Windows.Forms.TickStyle.TopLeft
        Me.PrimarySource.MarkerValue = 0
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.DodgerBlue
        Me.Button1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button1.ActiveImage = Nothing
        Me.Button1.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button1.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button1.ForeColor = System.Drawing.Color.White
        Me.Button1.Location = New System.Drawing.Point(359, 3)
        Me.Button1.Name = "cmdRestart"
        Me.Button1.CornerRadius = 0
        Me.Button1.Size = New System.Drawing.Size(63, 34)
        Me.Button1.TabIndex = 19
        Me.Button1.Text = "Restart"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'InfoLabel
        '
        Me.InfoLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.InfoLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.InfoLabel.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoLabel.ForeColor = System.Drawing.Color.White
        Me.InfoLabel.Location = New System.Drawing.Point(0, 330)
        Me.InfoLabel.Name = "lblPosition"
        Me.InfoLabel.Size = New System.Drawing.Size(560, 30)
        Me.InfoLabel.TabIndex = 53
        Me.InfoLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PreviewCanvas
        '
        Me.PreviewCanvas.BackColor = System.Drawing.Color.Black
        Me.PreviewCanvas.Dock = System.Windows.Forms.DockStyle.Top
        Me.PreviewCanvas.Location = New System.Drawing.Point(0, 26)
        Me.PreviewCanvas.Name = "pPreview"
        Me.PreviewCanvas.Size = New System.Drawing.Size(560, 304)
        Me.PreviewCanvas.TabIndex = 3
        Me.PreviewCanvas.TabStop = False
        '
        'Button30
        '
        Me.Button30.BackColor = System.Drawing.Color.DarkOrange
        Me.Button30.Dock = System.Windows.Forms.DockStyle.Top
        Me.Button30.ActiveImage = Nothing
        Me.Button30.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button30.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button30.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button30.ForeColor = System.Drawing.Color.White
        Me.Button30.OptionOffset = 0
        Me.Button30.Location = New System.Drawing.Point(0, 0)
        Me.Button30.Name = "kPreviewTop"
        Me.Button30.SelectedOption = 0
        Me.Button30.CornerRadius = 0
        Me.Button30.Size = New System.Drawing.Size(560, 26)
        Me.Button30.TabIndex = 56
        Me.Button30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button30.UseMnemonic = False
        Me.Button30.UseVisualStyleBackColor = False
        '
        'pPaddingPreviewRight
        '
        Me.pPaddingPreviewRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.pPaddingPreviewRight.Location = New System.Drawing.Point(560, 0)
        Me.pPaddingPreviewRight.Name = "pPaddingPreviewRight"
        Me.pPaddingPreviewRight.Size = New System.Drawing.Size(0, 403)
        Me.pPaddingPreviewRight.TabIndex = 58
        '
        'pPaddingPreviewLeft
        '
        Me.pPaddingPreviewLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pPaddingPreviewLeft.Location = New System.Drawing.Point(0, 0)
        Me.pPaddingPreviewLeft.Name = "pPaddingPreviewLeft"
        Me.pPaddingPreviewLeft.Size = New System.Drawing.Size(0, 403)
        Me.pPaddingPreviewLeft.TabIndex = 57
        '
        'HostPanel2
        '
        Me.HostPanel2.Controls.Add(Me.Button27)
        Me.HostPanel2.Controls.Add(Me.cmdSettings)
        Me.HostPanel2.Controls.Add(Me.Button8)
        Me.HostPanel2.Controls.Add(Me.Button20)
        Me.HostPanel2.Dock = System.Windows.Forms.DockStyle.Right
        Me.HostPanel2.Location = New System.Drawing.Point(236, 0)
        Me.HostPanel2.Name = "pButtonsRight"
        Me.HostPanel2.Size = New System.Drawing.Size(319, 24)
        Me.HostPanel2.TabIndex = 1
        '
        'Button27
        '
        Me.Button27.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button27.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.Button27.ActiveImage = Nothing
        Me.Button27.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.Button27.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.Button27.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button27.ForeColor = System.Drawing.Color.White
        Me.Button27.Location = New System.Drawing.Point(293, 0)
        Me.Button27.Name = "cmdHelp"
        Me.Button27.CornerRadius = 0
        Me.Button27.Size = New System.Drawing.Size(25, 24)
        Me.Button27.TabIndex = 10
        Me.Button27.Text = "?"
        Me.Button27.UseVisualStyleBackColor = False
        '
        'cmdSettings
        '
        Me.cmdSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSettings.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.cmdSettings.ContextMenuStrip = Me.cmSettings
        Me.cmdSettings.ActiveImage = Nothing
        Me.cmdSettings.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdSettings.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdSettings.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdSettings.ForeColor = System.Drawing.Color.White
        Me.cmdSettings.Location = New System.Drawing.Point(197, 0)
        Me.cmdSettings.Name = "cmdSettings"
        Me.cmdSettings.CornerRadius = 0
        Me.cmdSettings.ShowMenuOnClick = False
        Me.cmdSettings.Size = New System.Drawing.Size(92, 24)
        Me.cmdSettings.TabIndex = 9
        Me.cmdSettings.Text = "Settings"
        Me.cmdSettings.UseVisualStyleBackColor = False
        '
        'cmSettings
        '
        Me.cmSettings.Name = "cmSettings"
        Me.cmSettings.Size = New System.Drawing.Size(61, 4)
        '
        'Button8
        '
        Me.Button8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button8.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.Button8.ActiveImage = Nothing
        Me.Button8.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.Button8.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.Button8.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button8.ForeColor = System.Drawing.Color.White
        Me.Button8.Location = New System.Drawing.Point(3, 0)
        Me.Button8.Name = "cmdPause"
        Me.Button8.CornerRadius = 0
        Me.Button8.Size = New System.Drawing.Size(96, 24)
        Me.Button8.TabIndex = 7
        Me.Button8.Text = "Pause Inputs"
        Me.Button8.UseVisualStyleBackColor = False
        '
        'Button20
        '
        Me.Button20.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button20.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.Button20.ActiveImage = Nothing
        Me.Button20.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.Button20.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.Button20.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button20.ForeColor = System.Drawing.Color.White
        Me.Button20.Location = New System.Drawing.Point(105, 0)
        Me.Button20.Name = "cmdAdvanced"
        Me.Button20.CornerRadius = 0
        Me.Button20.Size = New System.Drawing.Size(86, 24)
        Me.Button20.TabIndex = 8
        Me.Button20.Text = "Advanced"
        Me.Button20.UseVisualStyleBackColor = False
        '
        'QuaternaryLayout
        '
        Me.QuaternaryLayout.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.QuaternaryLayout.ColumnCount = 3
        Me.QuaternaryLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.QuaternaryLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 126.0!))
        Me.QuaternaryLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.QuaternaryLayout.Controls.Add(Me.HostPanel1, 0, 0)
        Me.QuaternaryLayout.Controls.Add(Me.HostPanel3, 1, 0)
        Me.QuaternaryLayout.Controls.Add(Me.pTopRight, 2, 0)
        Me.QuaternaryLayout.Dock = System.Windows.Forms.DockStyle.Top
        Me.QuaternaryLayout.Location = New System.Drawing.Point(0, 0)
        Me.QuaternaryLayout.Margin = New System.Windows.Forms.Padding(0)
        Me.QuaternaryLayout.Name = "tTopLayout"
        Me.QuaternaryLayout.RowCount = 1
        Me.QuaternaryLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.QuaternaryLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.QuaternaryLayout.Size = New System.Drawing.Size(1244, 28)
        Me.QuaternaryLayout.TabIndex = 0
        '
        'HostPanel1
        '
        Me.HostPanel1.Controls.Add(Me.cmdUndo)
        Me.HostPanel1.Controls.Add(Me.lblPreset)
        Me.HostPanel1.Controls.Add(Me.Button6)
        Me.HostPanel1.Controls.Add(Me.Button7)
        Me.HostPanel1.Controls.Add(Me.Button12)
        Me.HostPanel1.Controls.Add(Me.Button13)
        Me.HostPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HostPanel1.Location = New System.Drawing.Point(2, 2)
        Me.HostPanel1.Margin = New System.Windows.Forms.Padding(2)
        Me.HostPanel1.Name = "pButtonsLeft"
        Me.HostPanel1.Size = New System.Drawing.Size(555, 24)
        Me.HostPanel1.TabIndex = 0
        '
        'cmdUndo
        '
        Me.cmdUndo.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.cmdUndo.ActiveImage = Nothing
        Me.cmdUndo.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdUndo.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdUndo.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdUndo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdUndo.ForeColor = System.Drawing.Color.White
        Me.cmdUndo.Image = My.Resources.Resources.UndoIcon
        Me.cmdUndo.Location = New System.Drawing.Point(403, 0)
        Me.cmdUndo.Name = "cmdUndo"
        Me.cmdUndo.CornerRadius = 0
        Me.cmdUndo.Size = New System.Drawing.Size(32, 24)
        Me.cmdUndo.TabIndex = 6
        Me.cmdUndo.UseVisualStyleBackColor = False
        Me.cmdUndo.Visible = False
        '
        'lblPreset
        '
        Me.lblPreset.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPreset.ForeColor = System.Drawing.Color.White
        Me.lblPreset.Location = New System.Drawing.Point(3, 2)
        Me.lblPreset.Name = "lblPreset"
        Me.lblPreset.Size = New System.Drawing.Size(69, 23)
        Me.lblPreset.TabIndex = 5
        Me.lblPreset.Text = "Preset"
        Me.lblPreset.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.Button6.ContextMenuStrip = Me.cmPreset
        Me.Button6.ActiveImage = Nothing
        Me.Button6.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.Button6.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.Button6.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button6.ForeColor = System.Drawing.Color.White
        Me.Button6.Location = New System.Drawing.Point(159, 0)
        Me.Button6.Name = "cmdOpen"
        Me.Button6.CornerRadius = 0
        Me.Button6.ShowMenuOnClick = False
        Me.Button6.Size = New System.Drawing.Size(75, 24)
        Me.Button6.TabIndex = 1
        Me.Button6.Text = "Open"
        Me.Button6.UseVisualStyleBackColor = False
        '
        'cmPreset
        '
        Me.cmPreset.Name = "cmPreset"
        Me.cmPreset.Size = New System.Drawing.Size(61, 4)
        '
        'Button7
        '
        Me.Button7.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.Button7.ActiveImage = Nothing
        Me.Button7.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.Button7.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.Button7.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button7.ForeColor = System.Drawing.Color.White
        Me.Button7.Location = New System.Drawing.Point(240, 0)
        Me.Button7.Name = "cmdSave"
        Me.Button7.CornerRadius = 0
        Me.Button7.Size = New System.Drawing.Size(75, 24)
        Me.Button7.TabIndex = 2
        Me.Button7.Text = "Save"
        Me.Button7.UseVisualStyleBackColor = False
        '
        'Button12
        '
        Me.Button12.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.Button12.ActiveImage = Nothing
        Me.Button12.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.Button12.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.Button12.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button12.ForeColor = System.Drawing.Color.White
        Me.Button12.Location = New System.Drawing.Point(78, 0)
        Me.Button12.Name = "cmdClose"
        Me.Button12.CornerRadius = 0
        Me.Button12.Size = New System.Drawing.Size(75, 24)
        Me.Button12.TabIndex = 4
        Me.Button12.Text = "New"
        Me.Button12.UseVisualStyleBackColor = False
        '
        'Button13
        '
        Me.Button13.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.Button13.ActiveImage = Nothing
        Me.Button13.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.Button13.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.Button13.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button13.ForeColor = System.Drawing.Color.White
        Me.Button13.Location = New System.Drawing.Point(321, 0)
        Me.Button13.Name = "cmdLastPreset"
        Me.Button13.CornerRadius = 0
        Me.Button13.Size = New System.Drawing.Size(75, 24)
        Me.Button13.TabIndex = 3
        Me.Button13.Text = "Last"
        Me.Button13.UseVisualStyleBackColor = False
        '
        'HostPanel3
        '
        Me.HostPanel3.Controls.Add(Me.Button25)
        Me.HostPanel3.Location = New System.Drawing.Point(561, 2)
        Me.HostPanel3.Margin = New System.Windows.Forms.Padding(2)
        Me.HostPanel3.Name = "pButtonsMiddle"
        Me.HostPanel3.Size = New System.Drawing.Size(120, 24)
        Me.HostPanel3.TabIndex = 2
        '
        'Button25
        '
        Me.Button25.BackColor = System.Drawing.Color.DarkGreen
        Me.Button25.ContextMenuStrip = Me.cmFullscreen
        Me.Button25.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button25.ActiveImage = Nothing
        Me.Button25.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button25.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button25.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button25.ForeColor = System.Drawing.Color.White
        Me.Button25.Location = New System.Drawing.Point(0, 0)
        Me.Button25.Name = "cmdScreen"
        Me.Button25.CornerRadius = 0
        Me.Button25.ShowMenuOnClick = False
        Me.Button25.Size = New System.Drawing.Size(120, 24)
        Me.Button25.TabIndex = 5
        Me.Button25.Text = "Fullscreen"
        Me.Button25.UseVisualStyleBackColor = False
        '
        'cmFullscreen
        '
        Me.cmFullscreen.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.cmFullscreen.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Display1ToolStripMenuItem, Me.Display2ToolStripMenuItem})
        Me.cmFullscreen.Name = "cmFullscreen"
        Me.cmFullscreen.Size = New System.Drawing.Size(122, 48)
        '
        'Display1ToolStripMenuItem
        '
        Me.Display1ToolStripMenuItem.Name = "Display1ToolStripMenuItem"
        Me.Display1ToolStripMenuItem.Size = New System.Drawing.Size(121, 22)
        Me.Display1ToolStripMenuItem.Text = "Display 1"
        '
        'Display2ToolStripMenuItem
        '
        Me.Display2ToolStripMenuItem.Name = "Display2ToolStripMenuItem"
        Me.Display2ToolStripMenuItem.Size = New System.Drawing.Size(121, 22)
        Me.Display2ToolStripMenuItem.Text = "Display 2"
        '
        'pTopRight
        '
        Me.pTopRight.Controls.Add(Me.pctSRT)
        Me.pTopRight.Controls.Add(Me.pctStream3)
        Me.pTopRight.Controls.Add(Me.pctStream2)
        Me.pTopRight.Controls.Add(Me.pctRec)
        Me.pTopRight.Controls.Add(Me.pctExt)
        Me.pTopRight.Controls.Add(Me.pctStream)
        Me.pTopRight.Controls.Add(Me.pctSolo)
        Me.pTopRight.Controls.Add(Me.HostPanel2)
        Me.pTopRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pTopRight.Location = New System.Drawing.Point(687, 2)
        Me.pTopRight.Margin = New System.Windows.Forms.Padding(2)
        Me.pTopRight.Name = "pTopRight"
        Me.pTopRight.Size = New System.Drawing.Size(555, 24)
        Me.pTopRight.TabIndex = 3
        '
        'pctSRT
        '
        Me.pctSRT.BackColor = System.Drawing.Color.DarkRed
        Me.pctSRT.ActiveImage = Nothing
        Me.pctSRT.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(24, Byte), Integer), CType(CType(24, Byte), Integer))
        Me.pctSRT.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(24, Byte), Integer), CType(CType(24, Byte), Integer))
        Me.pctSRT.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.pctSRT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.pctSRT.ForeColor = System.Drawing.Color.White
        Me.pctSRT.Location = New System.Drawing.Point(85, 0)
        Me.pctSRT.Name = "pctSRT"
        Me.pctSRT.CornerRadius = 0
        Me.pctSRT.Size = New System.Drawing.Size(31, 24)
        Me.pctSRT.TabIndex = 14
        Me.pctSRT.Text = "SRT"
        Me.pctSRT.UseVisualStyleBackColor = False
        Me.pctSRT.Visible = False
        '
        'pctStream3
        '
        Me.pctStream3.BackColor = System.Drawing.Color.DarkRed
        Me.pctStream3.ActiveImage = Nothing
        Me.pctStream3.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(24, Byte), Integer), CType(CType(24, Byte), Integer))
        Me.pctStream3.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(24, Byte), Integer), CType(CType(24, Byte), Integer))
        Me.pctStream3.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.pctStream3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.pctStream3.ForeColor = System.Drawing.Color.White
        Me.pctStream3.Location = New System.Drawing.Point(142, 0)
        Me.pctStream3.Name = "pctStream3"
        Me.pctStream3.CornerRadius = 0
        Me.pctStream3.Size = New System.Drawing.Size(24, 24)
        Me.pctStream3.TabIndex = 13
        Me.pctStream3.Text = "3"
        Me.pctStream3.UseVisualStyleBackColor = False
        Me.pctStream3.Visible = False
        '
        'pctStream2
        '
        Me.pctStream2.BackColor = System.Drawing.Color.DarkRed
        Me.pctStream2.ActiveImage = Nothing
        Me.pctStream2.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(24, Byte), Integer), CType(CType(24, Byte), Integer))
        Me.pctStream2.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(24, Byte), Integer), CType(CType(24, Byte), Integer))
        Me.pctStream2.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.pctStream2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.pctStream2.ForeColor = System.Drawing.Color.White
        Me.pctStream2.Location = New System.Drawing.Point(117, 0)
        Me.pctStream2.Name = "pctStream2"
        Me.pctStream2.CornerRadius = 0
        Me.pctStream2.Size = New System.Drawing.Size(24, 24)
        Me.pctStream2.TabIndex = 12
        Me.pctStream2.Text = "2"
        Me.pctStream2.UseVisualStyleBackColor = False
        Me.pctStream2.Visible = False
        '
        'pctRec
        '
        Me.pctRec.BackColor = System.Drawing.Color.DarkRed
        Me.pctRec.ActiveImage = Nothing
        Me.pctRec.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(24, Byte), Integer), CType(CType(24, Byte), Integer))
        Me.pctRec.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(24, Byte), Integer), CType(CType(24, Byte), Integer))
        Me.pctRec.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.pctRec.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.pctRec.ForeColor = System.Drawing.Color.White
        Me.pctRec.Location = New System.Drawing.Point(199, 0)
        Me.pctRec.Name = "pctRec"
        Me.pctRec.CornerRadius = 0
        Me.pctRec.Size = New System.Drawing.Size(31, 24)
        Me.pctRec.TabIndex = 11
        Me.pctRec.Text = "REC"
        Me.pctRec.UseVisualStyleBackColor = False
        Me.pctRec.Visible = False
        '
        'pctExt
        '
        Me.pctExt.BackColor = System.Drawing.Color.DarkRed
        Me.pctExt.ActiveImage = Nothing
        Me.pctExt.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(24, Byte), Integer), CType(CType(24, Byte), Integer))
        Me.pctExt.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(24, Byte), Integer), CType(CType(24, Byte), Integer))
        Me.pctExt.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.pctExt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.pctExt.ForeColor = System.Drawing.Color.White
        Me.pctExt.Location = New System.Drawing.Point(167, 0)
        Me.pctExt.Name = "pctExt"
        Me.pctExt.CornerRadius = 0
        Me.pctExt.Size = New System.Drawing.Size(31, 24)
        Me.pctExt.TabIndex = 10
        Me.pctExt.Text = "EXT"
        Me.pctExt.UseVisualStyleBackColor = False
        Me.pctExt.Visible = False
        '
        'pctStream
        '
        Me.pctStream.BackColor = System.Drawing.Color.DarkRed
        Me.pctStream.ActiveImage = Nothing
        Me.pctStream.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(24, Byte), Integer), CType(CType(24, Byte), Integer))
        Me.pctStream.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(24, Byte), Integer), CType(CType(24, Byte), Integer))
        Me.pctStream.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.pctStream.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.pctStream.ForeColor = System.Drawing.Color.White
        Me.pctStream.Location = New System.Drawing.Point(17, 0)
        Me.pctStream.Name = "pctStream"
        Me.pctStream.CornerRadius = 0
        Me.pctStream.Size = New System.Drawing.Size(66, 24)
        Me.pctStream.TabIndex = 9
        Me.pctStream.Text = "STREAM 1"
        Me.pctStream.UseVisualStyleBackColor = False
        Me.pctStream.Visible = False
        '
        'pctSolo
        '
        Me.pctSolo.BackColor = System.Drawing.Color.DarkOrange
        Me.pctSolo.ActiveImage = Nothing
        Me.pctSolo.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pctSolo.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pctSolo.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.pctSolo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.pctSolo.ForeColor = System.Drawing.Color.White
        Me.pctSolo.Location = New System.Drawing.Point(3, 0)
        Me.pctSolo.Name = "pctSolo"
        Me.pctSolo.CornerRadius = 0
        Me.pctSolo.Size = New System.Drawing.Size(44, 24)
        Me.pctSolo.TabIndex = 8
        Me.pctSolo.Text = "SOLO"
        Me.pctSolo.UseVisualStyleBackColor = False
        Me.pctSolo.Visible = False
        '
        'MainToolTip
        '
        Me.MainToolTip.AutoPopDelay = 5000
        Me.MainToolTip.InitialDelay = 500
        Me.MainToolTip.ReshowDelay = 100
        Me.MainToolTip.UseAnimation = False
        Me.MainToolTip.UseFading = False
        '
        'cmOutputs
        '
        Me.cmOutputs.Name = "cmOutputs"
        Me.cmOutputs.Size = New System.Drawing.Size(61, 4)
        '
        'pInputsLayout
        '
        Me.pInputsLayout.Controls.Add(Me.pInputHolder)
        Me.pInputsLayout.Controls.Add(Me.audioMixerSplitter)
        Me.pInputsLayout.Controls.Add(Me.pAudioMixerHolder)
        Me.pInputsLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pInputsLayout.Location = New System.Drawing.Point(0, 0)
        Me.pInputsLayout.Margin = New System.Windows.Forms.Padding(0)
        Me.pInputsLayout.Name = "pInputsLayout"
        Me.pInputsLayout.Size = New System.Drawing.Size(1244, 234)
        Me.pInputsLayout.TabIndex = 124
        '
        'pInputHolder
        '
        Me.pInputHolder.AllowDrop = True
        Me.pInputHolder.AutoScroll = True
        Me.pInputHolder.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.pInputHolder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pInputHolder.Location = New System.Drawing.Point(0, 0)
        Me.pInputHolder.Margin = New System.Windows.Forms.Padding(0)
        Me.pInputHolder.Name = "pInputHolder"
        Me.pInputHolder.ScrollLocked = False
        Me.pInputHolder.Size = New System.Drawing.Size(1061, 234)
        Me.pInputHolder.TabIndex = 96
        '
        'audioMixerSplitter
        '
        Me.audioMixerSplitter.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.audioMixerSplitter.Dock = System.Windows.Forms.DockStyle.Right
        Me.audioMixerSplitter.Location = New System.Drawing.Point(1061, 0)
        Me.audioMixerSplitter.Name = "audioMixerSplitter"
        Me.audioMixerSplitter.Size = New System.Drawing.Size(3, 234)
        Me.audioMixerSplitter.TabIndex = 101
        Me.audioMixerSplitter.TabStop = False
        Me.audioMixerSplitter.Visible = False
        '
        'pAudioMixerHolder
        '
        Me.pAudioMixerHolder.Controls.Add(Me.pMixer)
        Me.pAudioMixerHolder.Controls.Add(Me.pAudioDockHolder)
        Me.pAudioMixerHolder.Dock = System.Windows.Forms.DockStyle.Right
        Me.pAudioMixerHolder.Location = New System.Drawing.Point(1064, 0)
        Me.pAudioMixerHolder.Name = "pAudioMixerHolder"
        Me.pAudioMixerHolder.Size = New System.Drawing.Size(180, 234)
        Me.pAudioMixerHolder.TabIndex = 100
        Me.pAudioMixerHolder.Visible = False
        '
        'pMixer
        '
        Me.pMixer.AutoScroll = True
        Me.pMixer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pMixer.Location = New System.Drawing.Point(24, 0)
        Me.pMixer.Name = "pMixer"
        Me.pMixer.ScrollLocked = False
        Me.pMixer.Size = New System.Drawing.Size(156, 234)
        Me.pMixer.TabIndex = 0
        '
        'pAudioDockHolder
        '
        Me.pAudioDockHolder.Controls.Add(Me.cmdUndock)
        Me.pAudioDockHolder.Dock = System.Windows.Forms.DockStyle.Left
        Me.pAudioDockHolder.Location = New System.Drawing.Point(0, 0)
        Me.pAudioDockHolder.Margin = New System.Windows.Forms.Padding(0)
        Me.pAudioDockHolder.Name = "pAudioDockHolder"
        Me.pAudioDockHolder.Size = New System.Drawing.Size(24, 234)
        Me.pAudioDockHolder.TabIndex = 1
        '
        'cmdUndock
        '
        Me.cmdUndock.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.cmdUndock.ActiveImage = Nothing
        Me.cmdUndock.FlatAppearance.BorderSize = 0
        Me.cmdUndock.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdUndock.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdUndock.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdUndock.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUndock.ForeColor = System.Drawing.Color.White
        Me.cmdUndock.Image = My.Resources.Resources.UndockIcon
        Me.cmdUndock.Location = New System.Drawing.Point(0, 0)
        Me.cmdUndock.Name = "cmdUndock"
        Me.cmdUndock.CornerRadius = 0
        Me.cmdUndock.Size = New System.Drawing.Size(24, 24)
        Me.cmdUndock.TabIndex = 21
        Me.cmdUndock.Tag = "3"
        Me.cmdUndock.UseVisualStyleBackColor = False
        '
        'pInputTabs
        '
        Me.pInputTabs.Controls.Add(Me.cmdInputsSearch)
        Me.pInputTabs.Controls.Add(Me.pConfirm)
        Me.pInputTabs.Controls.Add(Me.cmdList)
        Me.pInputTabs.Controls.Add(Me.cmdReplay)
        Me.pInputTabs.Controls.Add(Me.Button24)
        Me.pInputTabs.Controls.Add(Me.cmdInputsBlue)
        Me.pInputTabs.Controls.Add(Me.cmdInputsPurple)
        Me.pInputTabs.Controls.Add(Me.cmdInputsAqua)
        Me.pInputTabs.Controls.Add(Me.cmdInputsOrange)
        Me.pInputTabs.Controls.Add(Me.cmdInputsGreen)
        Me.pInputTabs.Controls.Add(Me.cmdInputsRed)
        Me.pInputTabs.Controls.Add(Me.cmdInputsAll)
        Me.pInputTabs.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pInputTabs.Location = New System.Drawing.Point(0, 431)
        Me.pInputTabs.Margin = New System.Windows.Forms.Padding(0)
        Me.pInputTabs.Name = "pInputTabs"
        Me.pInputTabs.Size = New System.Drawing.Size(1244, 22)
        Me.pInputTabs.TabIndex = 97
        '
        'pConfirm
        '
        Me.pConfirm.BackColor = System.Drawing.Color.Maroon
        Me.pConfirm.Controls.Add(Me.cmdConfirmNo)
        Me.pConfirm.Controls.Add(Me.cmdConfirmYes)
        Me.pConfirm.Controls.Add(Me.lblConfirm)
        Me.pConfirm.Location = New System.Drawing.Point(458, 0)
        Me.pConfirm.Name = "pConfirm"
        Me.pConfirm.Size = New System.Drawing.Size(332, 22)
        Me.pConfirm.TabIndex = 128
        Me.pConfirm.Visible = False
        '
        'cmdConfirmNo
        '
        Me.cmdConfirmNo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdConfirmNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdConfirmNo.ActiveImage = Nothing
        Me.cmdConfirmNo.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(24, Byte), Integer), CType(CType(24, Byte), Integer))
        Me.cmdConfirmNo.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(24, Byte), Integer), CType(CType(24, Byte), Integer))
        Me.cmdConfirmNo.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdConfirmNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdConfirmNo.ForeColor = System.Drawing.Color.White
        Me.cmdConfirmNo.Location = New System.Drawing.Point(278, 1)
        Me.cmdConfirmNo.Name = "cmdConfirmNo"
        Me.cmdConfirmNo.CornerRadius = 0
        Me.cmdConfirmNo.Size = New System.Drawing.Size(52, 20)
        Me.cmdConfirmNo.TabIndex = 21
        Me.cmdConfirmNo.Text = "NO"
        Me.cmdConfirmNo.UseVisualStyleBackColor = False
        '
        'cmdConfirmYes
        '
        Me.cmdConfirmYes.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdConfirmYes.ActiveImage = Nothing
        Me.cmdConfirmYes.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(24, Byte), Integer), CType(CType(24, Byte), Integer))
        Me.cmdConfirmYes.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(24, Byte), Integer), CType(CType(24, Byte), Integer))
        Me.cmdConfirmYes.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdConfirmYes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdConfirmYes.ForeColor = System.Drawing.Color.White
        Me.cmdConfirmYes.Location = New System.Drawing.Point(225, 1)
        Me.cmdConfirmYes.Name = "cmdConfirmYes"
        Me.cmdConfirmYes.CornerRadius = 0
        Me.cmdConfirmYes.Size = New System.Drawing.Size(52, 20)
        Me.cmdConfirmYes.TabIndex = 20
        Me.cmdConfirmYes.Text = "YES"
        Me.cmdConfirmYes.UseVisualStyleBackColor = False
        '
        'lblConfirm
        '
        Me.lblConfirm.AutoSize = True
        Me.lblConfirm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConfirm.ForeColor = System.Drawing.Color.White
        Me.lblConfirm.Location = New System.Drawing.Point(5, 3)
        Me.lblConfirm.Name = "lblConfirm"
        Me.lblConfirm.Size = New System.Drawing.Size(93, 16)
        Me.lblConfirm.TabIndex = 0
        Me.lblConfirm.Text = "Close input?"
        Me.lblConfirm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdList
        '
        Me.cmdList.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdList.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.cmdList.ActiveImage = Nothing
        Me.cmdList.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdList.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdList.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdList.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdList.ForeColor = System.Drawing.Color.White
        Me.cmdList.Image = My.Resources.Resources.ListIcon
        Me.cmdList.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdList.Location = New System.Drawing.Point(967, 3)
        Me.cmdList.Margin = New System.Windows.Forms.Padding(1)
        Me.cmdList.Name = "cmdList"
        Me.cmdList.CornerRadius = 0
        Me.cmdList.Size = New System.Drawing.Size(54, 20)
        Me.cmdList.TabIndex = 127
        Me.cmdList.Text = "List"
        Me.cmdList.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdList.UseVisualStyleBackColor = False
        '
        'cmdReplay
        '
        Me.cmdReplay.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdReplay.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.cmdReplay.ActiveImage = Nothing
        Me.cmdReplay.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdReplay.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdReplay.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdReplay.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdReplay.ForeColor = System.Drawing.Color.White
        Me.cmdReplay.Image = My.Resources.Resources.ReplayIcon
        Me.cmdReplay.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdReplay.Location = New System.Drawing.Point(1022, 3)
        Me.cmdReplay.Margin = New System.Windows.Forms.Padding(1)
        Me.cmdReplay.Name = "cmdReplay"
        Me.cmdReplay.CornerRadius = 0
        Me.cmdReplay.Size = New System.Drawing.Size(115, 20)
        Me.cmdReplay.TabIndex = 122
        Me.cmdReplay.Text = "Instant Replay"
        Me.cmdReplay.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdReplay.UseVisualStyleBackColor = False
        '
        'Button24
        '
        Me.Button24.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button24.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.Button24.ActiveImage = Nothing
        Me.Button24.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.Button24.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.Button24.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button24.ForeColor = System.Drawing.Color.White
        Me.Button24.Image = My.Resources.Resources.AudioMixerIcon
        Me.Button24.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button24.Location = New System.Drawing.Point(1138, 3)
        Me.Button24.Margin = New System.Windows.Forms.Padding(1)
        Me.Button24.Name = "cmdAudioMixer"
        Me.Button24.CornerRadius = 0
        Me.Button24.Size = New System.Drawing.Size(105, 20)
        Me.Button24.TabIndex = 31
        Me.Button24.Text = "Audio Mixer"
        Me.Button24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button24.UseVisualStyleBackColor = False
        '
        'cmdInputsBlue
        '
        Me.cmdInputsBlue.AllowDrop = True
        Me.cmdInputsBlue.BackColor = System.Drawing.Color.MidnightBlue
        Me.cmdInputsBlue.ActiveImage = Nothing
        Me.cmdInputsBlue.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(38, Byte), Integer), CType(CType(168, Byte), Integer))
        Me.cmdInputsBlue.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(38, Byte), Integer), CType(CType(168, Byte), Integer))
        Me.cmdInputsBlue.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdInputsBlue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdInputsBlue.ForeColor = System.Drawing.Color.White
        Me.cmdInputsBlue.Location = New System.Drawing.Point(120, 3)
        Me.cmdInputsBlue.Margin = New System.Windows.Forms.Padding(1)
        Me.cmdInputsBlue.Name = "cmdInputsBlue"
        Me.cmdInputsBlue.CornerRadius = 0
        Me.cmdInputsBlue.Size = New System.Drawing.Size(20, 20)
        Me.cmdInputsBlue.TabIndex = 125
        Me.cmdInputsBlue.UseVisualStyleBackColor = False
        '
        'cmdInputsPurple
        '
        Me.cmdInputsPurple.AllowDrop = True
        Me.cmdInputsPurple.BackColor = System.Drawing.Color.Purple
        Me.cmdInputsPurple.ActiveImage = Nothing
        Me.cmdInputsPurple.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdInputsPurple.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdInputsPurple.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdInputsPurple.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdInputsPurple.ForeColor = System.Drawing.Color.White
        Me.cmdInputsPurple.Location = New System.Drawing.Point(100, 3)
        Me.cmdInputsPurple.Margin = New System.Windows.Forms.Padding(1)
        Me.cmdInputsPurple.Name = "cmdInputsPurple"
        Me.cmdInputsPurple.CornerRadius = 0
        Me.cmdInputsPurple.Size = New System.Drawing.Size(20, 20)
        Me.cmdInputsPurple.TabIndex = 124
        Me.cmdInputsPurple.UseVisualStyleBackColor = False
        '
        'cmdInputsAqua
        '
        Me.cmdInputsAqua.AllowDrop = True
        Me.cmdInputsAqua.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdInputsAqua.ActiveImage = Nothing
        Me.cmdInputsAqua.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(24, Byte), Integer), CType(CType(202, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdInputsAqua.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(24, Byte), Integer), CType(CType(202, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdInputsAqua.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdInputsAqua.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdInputsAqua.ForeColor = System.Drawing.Color.White
        Me.cmdInputsAqua.Location = New System.Drawing.Point(80, 3)
        Me.cmdInputsAqua.Margin = New System.Windows.Forms.Padding(1)
        Me.cmdInputsAqua.Name = "cmdInputsAqua"
        Me.cmdInputsAqua.CornerRadius = 0
        Me.cmdInputsAqua.Size = New System.Drawing.Size(20, 20)
        Me.cmdInputsAqua.TabIndex = 126
        Me.cmdInputsAqua.UseVisualStyleBackColor = False
        '
        'cmdInputsOrange
        '
        Me.cmdInputsOrange.AllowDrop = True
        Me.cmdInputsOrange.BackColor = System.Drawing.Color.DarkOrange
        Me.cmdInputsOrange.ActiveImage = Nothing
        Me.cmdInputsOrange.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdInputsOrange.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdInputsOrange.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdInputsOrange.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdInputsOrange.ForeColor = System.Drawing.Color.White
        Me.cmdInputsOrange.Location = New System.Drawing.Point(60, 3)
        Me.cmdInputsOrange.Margin = New System.Windows.Forms.Padding(1)
        Me.cmdInputsOrange.Name = "cmdInputsOrange"
        Me.cmdInputsOrange.CornerRadius = 0
        Me.cmdInputsOrange.Size = New System.Drawing.Size(20, 20)
        Me.cmdInputsOrange.TabIndex = 123
        Me.cmdInputsOrange.UseVisualStyleBackColor = False
        '
        'cmdInputsGreen
        '
        Me.cmdInputsGreen.AllowDrop = True
        Me.cmdInputsGreen.BackColor = System.Drawing.Color.DarkGreen
        Me.cmdInputsGreen.ActiveImage = Nothing
        Me.cmdInputsGreen.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdInputsGreen.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdInputsGreen.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdInputsGreen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdInputsGreen.ForeColor = System.Drawing.Color.White
        Me.cmdInputsGreen.Location = New System.Drawing.Point(40, 3)
        Me.cmdInputsGreen.Margin = New System.Windows.Forms.Padding(1)
        Me.cmdInputsGreen.Name = "cmdInputsGreen"
        Me.cmdInputsGreen.CornerRadius = 0
        Me.cmdInputsGreen.Size = New System.Drawing.Size(20, 20)
        Me.cmdInputsGreen.TabIndex = 122
        Me.cmdInputsGreen.UseVisualStyleBackColor = False
        '
        'cmdInputsRed
        '
        Me.cmdInputsRed.AllowDrop = True
        Me.cmdInputsRed.BackColor = System.Drawing.Color.DarkRed
        Me.cmdInputsRed.ActiveImage = Nothing
        Me.cmdInputsRed.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdInputsRed.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdInputsRed.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdInputsRed.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdInputsRed.ForeColor = System.Drawing.Color.White
        Me.cmdInputsRed.Location = New System.Drawing.Point(20, 3)
        Me.cmdInputsRed.Margin = New System.Windows.Forms.Padding(1)
        Me.cmdInputsRed.Name = "cmdInputsRed"
        Me.cmdInputsRed.CornerRadius = 0
        Me.cmdInputsRed.Size = New System.Drawing.Size(20, 20)
        Me.cmdInputsRed.TabIndex = 121
        Me.cmdInputsRed.UseVisualStyleBackColor = False
        '
        'cmdInputsAll
        '
        Me.cmdInputsAll.AllowDrop = True
        Me.cmdInputsAll.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.cmdInputsAll.ActiveImage = Nothing
        Me.cmdInputsAll.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdInputsAll.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdInputsAll.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdInputsAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdInputsAll.ForeColor = System.Drawing.Color.White
        Me.cmdInputsAll.Location = New System.Drawing.Point(0, 3)
        Me.cmdInputsAll.Margin = New System.Windows.Forms.Padding(1)
        Me.cmdInputsAll.Name = "cmdInputsAll"
        Me.cmdInputsAll.CornerRadius = 0
        Me.cmdInputsAll.Size = New System.Drawing.Size(20, 20)
        Me.cmdInputsAll.TabIndex = 120
        Me.cmdInputsAll.UseVisualStyleBackColor = False
        '
        'pTabsAndInputs
        '
        Me.pTabsAndInputs.Controls.Add(Me.pInputsLayout)
        Me.pTabsAndInputs.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pTabsAndInputs.Location = New System.Drawing.Point(0, 456)
        Me.pTabsAndInputs.Margin = New System.Windows.Forms.Padding(0)
        Me.pTabsAndInputs.Name = "pTabsAndInputs"
        Me.pTabsAndInputs.Size = New System.Drawing.Size(1244, 234)
        Me.pTabsAndInputs.TabIndex = 125
        '
        'cmDataSources
        '
        Me.cmDataSources.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DataSourcesManagerToolStripMenuItem, Me.CalneRelSocialToolStripMenuItem, Me.mnuGT, Me.CalneRelTitleDesignerToolStripMenuItem, Me.CalneRelVideoToolsToolStripMenuItem, Me.mnuMediaConverter, Me.CalneRelDiagnosticsToolStripMenuItem, Me.CalneRelNDIConfigToolStripMenuItem})
        Me.cmDataSources.Name = "cmDataSources"
        Me.cmDataSources.Size = New System.Drawing.Size(193, 180)
        '
        'DataSourcesManagerToolStripMenuItem
        '
        Me.DataSourcesManagerToolStripMenuItem.Image = CType(resources.GetObject("DataSourcesManagerToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DataSourcesManagerToolStripMenuItem.Name = "DataSourcesManagerToolStripMenuItem"
        Me.DataSourcesManagerToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.DataSourcesManagerToolStripMenuItem.Text = "Data Sources Manager"
        '
        'CalneRelSocialToolStripMenuItem
        '
        Me.CalneRelSocialToolStripMenuItem.Image = CType(resources.GetObject("CalneRelSocialToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CalneRelSocialToolStripMenuItem.Name = "CalneRelSocialToolStripMenuItem"
        Me.CalneRelSocialToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.CalneRelSocialToolStripMenuItem.Text = "calneRel Social"
        '
        'mnuGT
        '
        Me.mnuGT.Image = My.Resources.Resources.GTIcon
        Me.mnuGT.Name = "mnuGT"
        Me.mnuGT.Size = New System.Drawing.Size(192, 22)
        Me.mnuGT.Text = "GT Title Designer"
        '
        'CalneRelTitleDesignerToolStripMenuItem
        '
        Me.CalneRelTitleDesignerToolStripMenuItem.Image = CType(resources.GetObject("CalneRelTitleDesignerToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CalneRelTitleDesignerToolStripMenuItem.Name = "CalneRelTitleDesignerToolStripMenuItem"
        Me.CalneRelTitleDesignerToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.CalneRelTitleDesignerToolStripMenuItem.Text = "Legacy Title Designer"
        '
        'CalneRelVideoToolsToolStripMenuItem
        '
        Me.CalneRelVideoToolsToolStripMenuItem.Image = CType(resources.GetObject("CalneRelVideoToolsToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CalneRelVideoToolsToolStripMenuItem.Name = "CalneRelVideoToolsToolStripMenuItem"
        Me.CalneRelVideoToolsToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.CalneRelVideoToolsToolStripMenuItem.Text = "calneRel Video Tools"
        '
        'mnuMediaConverter
        '
        Me.mnuMediaConverter.Image = My.Resources.Resources.MediaConverterIcon
        Me.mnuMediaConverter.Name = "mnuMediaConverter"
        Me.mnuMediaConverter.Size = New System.Drawing.Size(192, 22)
        Me.mnuMediaConverter.Text = "calneRel Media Converter"
        '
        'CalneRelDiagnosticsToolStripMenuItem
        '
        Me.CalneRelDiagnosticsToolStripMenuItem.Image = My.Resources.Resources.DiagnosticsIcon
        Me.CalneRelDiagnosticsToolStripMenuItem.Name = "CalneRelDiagnosticsToolStripMenuItem"
        Me.CalneRelDiagnosticsToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.CalneRelDiagnosticsToolStripMenuItem.Text = "calneRel Diagnostics"
        '
        'CalneRelNDIConfigToolStripMenuItem
        '
        Me.CalneRelNDIConfigToolStripMenuItem.Image = My.Resources.Resources.DiagnosticsIcon
        Me.CalneRelNDIConfigToolStripMenuItem.Name = "CalneRelNDIConfigToolStripMenuItem"
        Me.CalneRelNDIConfigToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.CalneRelNDIConfigToolStripMenuItem.Text = "calneRel NDI Config"
        '
        'cmSafeAreas
        '
        Me.cmSafeAreas.Name = "cmSafeAreas"
        Me.cmSafeAreas.Size = New System.Drawing.Size(61, 4)
        '
        'cmWaveform
        '
        Me.cmWaveform.Name = "cmWaveform"
        Me.cmWaveform.Size = New System.Drawing.Size(61, 4)
        '
        'pctPreviewSettings
        '
        Me.pctPreviewSettings.Image = My.Resources.Resources.SettingsIcon
        Me.pctPreviewSettings.Location = New System.Drawing.Point(611, 361)
        Me.pctPreviewSettings.Name = "pctPreviewSettings"
        Me.pctPreviewSettings.Size = New System.Drawing.Size(23, 21)
        Me.pctPreviewSettings.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pctPreviewSettings.TabIndex = 126
        Me.pctPreviewSettings.TabStop = False
        '
        'inputSplitter
        '
        Me.inputSplitter.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.inputSplitter.Cursor = System.Windows.Forms.Cursors.HSplit
        Me.inputSplitter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.inputSplitter.LeftColor = System.Drawing.Color.Black
        Me.inputSplitter.Location = New System.Drawing.Point(0, 453)
        Me.inputSplitter.Name = "inputSplitter"
        Me.inputSplitter.RightColor = System.Drawing.Color.White
        Me.inputSplitter.Size = New System.Drawing.Size(1244, 3)
        Me.inputSplitter.TabIndex = 122
        Me.inputSplitter.TabStop = False
        Me.inputSplitter.VerticalSplitPosition = 100
        '
        'cmdInputsSearch
        '
        Me.cmdInputsSearch.AllowDrop = True
        Me.cmdInputsSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.cmdInputsSearch.ActiveImage = Nothing
        Me.cmdInputsSearch.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdInputsSearch.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdInputsSearch.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdInputsSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdInputsSearch.ForeColor = System.Drawing.Color.White
        Me.cmdInputsSearch.Image = My.Resources.Resources.SearchIcon
        Me.cmdInputsSearch.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdInputsSearch.Location = New System.Drawing.Point(140, 3)
        Me.cmdInputsSearch.Margin = New System.Windows.Forms.Padding(1)
        Me.cmdInputsSearch.Name = "cmdInputsSearch"
        Me.cmdInputsSearch.CornerRadius = 0
        Me.cmdInputsSearch.Size = New System.Drawing.Size(24, 20)
        Me.cmdInputsSearch.TabIndex = 129
        Me.cmdInputsSearch.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdInputsSearch.UseVisualStyleBackColor = False
        '
        'frmmain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1244, 742)
        Me.Controls.Add(Me.pctPreviewSettings)
        Me.Controls.Add(Me.PrimaryLayout)
        Me.Controls.Add(Me.pInputTabs)
        Me.Controls.Add(Me.inputSplitter)
        Me.Controls.Add(Me.pTabsAndInputs)
        Me.Controls.Add(Me.PrimaryPanel)
        Me.Controls.Add(Me.MainStatusBar)
        Me.Controls.Add(Me.QuaternaryLayout)
        Me.Enabled = False
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmmain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.MainStatusBar.ResumeLayout(False)
        Me.MainStatusBar.PerformLayout()
        Me.PrimaryPanel.ResumeLayout(False)
        Me.tPlayList.ResumeLayout(False)
        Me.cmOutputSettings.ResumeLayout(False)
        Me.tMultiCorder.ResumeLayout(False)
        Me.tStreaming.ResumeLayout(False)
        Me.tExternal.ResumeLayout(False)
        Me.tRecording.ResumeLayout(False)
        Me.tLeft.ResumeLayout(False)
        Me.tBottomRight.ResumeLayout(False)
        Me.PrimaryLayout.ResumeLayout(False)
        Me.SecondaryPanel.ResumeLayout(False)
        CType(Me.pctRGBPreview, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctSafeAreaPreview, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctOutputSettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TertiaryLayout.ResumeLayout(False)
        CType(Me.SecondarySource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TertiaryPanel.ResumeLayout(False)
        CType(Me.pProductionClocks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pOverlay.ResumeLayout(False)
        Me.QuaternaryPanel.ResumeLayout(False)
        Me.SecondaryLayout.ResumeLayout(False)
        CType(Me.PrimarySource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HostPanel2.ResumeLayout(False)
        Me.QuaternaryLayout.ResumeLayout(False)
        Me.HostPanel1.ResumeLayout(False)
        Me.HostPanel3.ResumeLayout(False)
        Me.cmFullscreen.ResumeLayout(False)
        Me.pTopRight.ResumeLayout(False)
        Me.pInputsLayout.ResumeLayout(False)
        Me.pAudioMixerHolder.ResumeLayout(False)
        Me.pAudioDockHolder.ResumeLayout(False)
        Me.pInputTabs.ResumeLayout(False)
        Me.pConfirm.ResumeLayout(False)
        Me.pConfirm.PerformLayout()
        Me.pTabsAndInputs.ResumeLayout(False)
        Me.cmDataSources.ResumeLayout(False)
        CType(Me.pctPreviewSettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
