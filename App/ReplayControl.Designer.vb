Partial Friend Class ReplayControl
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim ListViewItem1 As New System.Windows.Forms.ListViewItem("Test")
        Dim ListViewItem2 As New System.Windows.Forms.ListViewItem("Test2")
        Dim ListViewItem3 As New System.Windows.Forms.ListViewItem("Test3")
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.LocationLabel = New ActionButton()
        Me.ModeLabel = New ActionButton()
        Me.ThemeLabel = New ActionButton()
        Me.ScopeLabel = New ActionButton()
        Me.RegionLabel = New ActionButton()
        Me.LanguageLabel = New ActionButton()
        Me.FormatLabel = New ActionButton()
        Me.EncodingLabel = New ActionButton()
        Me.SourceLabel = New ActionButton()
        Me.TargetLabel = New ActionButton()
        Me.PriorityLabel = New ActionButton()
        Me.DetailLabel = New ActionButton()
        Me.FooterLabel = New ActionButton()
        Me.ValueLabel = New ActionButton()
        Me.UnitLabel = New ActionButton()
        Me.ScaleLabel = New ActionButton()
        Me.CategoryCombo = New System.Windows.Forms.ComboBox()
        Me.StatusLabel3 = New ActionButton()
        Me.IconPicture = New ActionButton()
        Me.SearchButton = New ActionButton()
        Me.HelpLinkButton = New ActionButton()
        Me.PrimaryButton = New ActionButton()
        Me.SecondaryButton = New ActionButton()
        Me.TertiaryButton = New ActionButton()
        Me.CancelButton = New ActionButton()
        Me.StatusLabel2 = New System.Windows.Forms.Label()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.ToolbarPanel = New System.Windows.Forms.Panel()
        Me.MainPanel = New System.Windows.Forms.Panel()
        Me.RowContextMenu = New ActionButton()
        Me.CaptionLabel = New ActionButton()
        Me.MenuSeparator2 = New ActionButton()
        Me.LimitLabel = New ActionButton()
        Me.TagLabel = New ActionButton()
        Me.OwnerLabel = New ActionButton()
        Me.AuthorLabel = New ActionButton()
        Me.VersionLabel = New ActionButton()
        Me.OffsetLabel = New ActionButton()
        Me.WidthLabel = New ActionButton()
        Me.HeightLabel = New ActionButton()
        Me.LogoPicture = New ActionButton()
        Me.UndoButton = New ActionButton()
        Me.FilterButton = New ActionButton()
        Me.RedoButton = New ActionButton()
        Me.CutButton = New ActionButton()
        Me.StopButton = New ActionButton()
        Me.PasteButton = New ActionButton()
        Me.PlayButton = New ActionButton()
        Me.HintLabel = New System.Windows.Forms.Label()
        Me.NextButton = New ActionButton()
        Me.PreviousButton = New ActionButton()
        Me.ResizeButton = New ActionButton()
        Me.RefreshButton = New ActionButton()
        Me.ExportButton = New ActionButton()
        Me.DeleteButton = New ActionButton()
        Me.MoveButton = New ActionButton()
        Me.CopyButton = New ActionButton()
        Me.HelpButton = New ActionButton()
        Me.UpdateTimer = New System.Windows.Forms.Timer(Me._components)
        Me.ItemContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.OpenMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenameMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DetailsPanel = New System.Windows.Forms.Panel()
        Me.ZoomSlider = New DefaultReplayMiniPanel()
        Me.ListContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.ExitMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.PropertiesMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.ListPanel = New System.Windows.Forms.Panel()
        Me.VolumeSlider = New DefaultReplayMiniPanel()
        Me.PauseButton = New ActionButton()
        Me.ExitButton = New ActionButton()
        Me.MinimizeButton = New ActionButton()
        Me.CloseButton = New ActionButton()
        Me.MaximizeButton = New ActionButton()
        Me.SidePanel = New System.Windows.Forms.Panel()
        Me.NoteLabel = New ActionButton()
        Me.SubtitleLabel = New ActionButton()
        Me.TitleLabel = New ActionButton()
        Me.ShuffleButton = New ActionButton()
        Me.SeekBar = New ActionButton2()
        Me.OpenButton = New ActionButton()
        Me.ProgressButton = New ActionButton()
        Me.ScrollButton = New ActionButton()
        Me.SubtitleLabel2 = New System.Windows.Forms.Label()
        Me.ViewButton = New ActionButton()
        Me.SortButton = New ActionButton()
        Me.FooterPanel = New System.Windows.Forms.Panel()
        Me.PositionZoomButton = New ActionButton()
        Me.HintLabel2 = New ActionButton()
        Me.ThumbnailView = New ProgressLabel()
        Me.PositionContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.ChannelList = New ReplayEventList()
        Me.NumberColumn = New System.Windows.Forms.ColumnHeader()
        Me.InColumn = New System.Windows.Forms.ColumnHeader()
        Me.OutColumn = New System.Windows.Forms.ColumnHeader()
        Me.DurationColumn = New System.Windows.Forms.ColumnHeader()
        Me.StatusColumn = New System.Windows.Forms.ColumnHeader()
        Me.Angle1Column = New System.Windows.Forms.ColumnHeader()
        Me.Angle2Column = New System.Windows.Forms.ColumnHeader()
        Me.Angle3Column = New System.Windows.Forms.ColumnHeader()
        Me.TypeColumn2 = New System.Windows.Forms.ColumnHeader()
        Me.SizeColumn = New System.Windows.Forms.ColumnHeader()
        Me.DateColumn = New System.Windows.Forms.ColumnHeader()
        Me.TypeColumn = New System.Windows.Forms.ColumnHeader()
        Me.PathColumn = New System.Windows.Forms.ColumnHeader()
        Me.SelectColumn = New System.Windows.Forms.ColumnHeader()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.CopyToMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveToMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HeaderPanel.SuspendLayout()
        Me.ToolbarPanel.SuspendLayout()
        Me.MainPanel.SuspendLayout()
        Me.ItemContextMenu.SuspendLayout()
        Me.DetailsPanel.SuspendLayout()
        CType(Me.ZoomSlider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ListContextMenu.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        Me.ListPanel.SuspendLayout()
        CType(Me.VolumeSlider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SidePanel.SuspendLayout()
        Me.FooterPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'pRTabBar
        '
        Me.HeaderPanel.Controls.Add(Me.LocationLabel)
        Me.HeaderPanel.Controls.Add(Me.ModeLabel)
        Me.HeaderPanel.Controls.Add(Me.ThemeLabel)
        Me.HeaderPanel.Controls.Add(Me.ScopeLabel)
        Me.HeaderPanel.Controls.Add(Me.RegionLabel)
        Me.HeaderPanel.Controls.Add(Me.LanguageLabel)
        Me.HeaderPanel.Controls.Add(Me.FormatLabel)
        Me.HeaderPanel.Controls.Add(Me.EncodingLabel)
        Me.HeaderPanel.Controls.Add(Me.SourceLabel)
        Me.HeaderPanel.Controls.Add(Me.TargetLabel)
        Me.HeaderPanel.Controls.Add(Me.PriorityLabel)
        Me.HeaderPanel.Controls.Add(Me.DetailLabel)
        Me.HeaderPanel.Controls.Add(Me.FooterLabel)
        Me.HeaderPanel.Controls.Add(Me.ValueLabel)
        Me.HeaderPanel.Controls.Add(Me.UnitLabel)
        Me.HeaderPanel.Controls.Add(Me.ScaleLabel)
        Me.HeaderPanel.Controls.Add(Me.CategoryCombo)
        Me.HeaderPanel.Controls.Add(Me.StatusLabel3)
        Me.HeaderPanel.Controls.Add(Me.IconPicture)
        Me.HeaderPanel.Controls.Add(Me.SearchButton)
        Me.HeaderPanel.Controls.Add(Me.HelpLinkButton)
        Me.HeaderPanel.Controls.Add(Me.PrimaryButton)
        Me.HeaderPanel.Controls.Add(Me.SecondaryButton)
        Me.HeaderPanel.Controls.Add(Me.TertiaryButton)
        Me.HeaderPanel.Controls.Add(Me.CancelButton)
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderPanel.Location = New System.Drawing.Point(0, 0)
        Me.HeaderPanel.Name = "pRTabBar"
        Me.HeaderPanel.Size = New System.Drawing.Size(1160, 75)
        Me.HeaderPanel.TabIndex = 7
        '
        'cmdEvents20
        '
        Me.LocationLabel.BackColor = System.Drawing.Color.DodgerBlue
        Me.LocationLabel.ActiveImage = Nothing
        Me.LocationLabel.FlatAppearance.BorderSize = 0
        Me.LocationLabel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LocationLabel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LocationLabel.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.LocationLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LocationLabel.ForeColor = System.Drawing.Color.White
        Me.LocationLabel.Location = New System.Drawing.Point(706, 43)
        Me.LocationLabel.Name = "cmdEvents20"
        Me.LocationLabel.CornerRadius = 0
        Me.LocationLabel.Size = New System.Drawing.Size(37, 33)
        Me.LocationLabel.TabIndex = 41
        Me.LocationLabel.Text = "20"
        Me.LocationLabel.UseVisualStyleBackColor = False
        '
        'cmdEvents19
        '
        Me.ModeLabel.BackColor = System.Drawing.Color.DodgerBlue
        Me.ModeLabel.ActiveImage = Nothing
        Me.ModeLabel.FlatAppearance.BorderSize = 0
        Me.ModeLabel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ModeLabel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ModeLabel.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ModeLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ModeLabel.ForeColor = System.Drawing.Color.White
        Me.ModeLabel.Location = New System.Drawing.Point(669, 43)
        Me.ModeLabel.Name = "cmdEvents19"
        Me.ModeLabel.CornerRadius = 0
        Me.ModeLabel.Size = New System.Drawing.Size(37, 33)
        Me.ModeLabel.TabIndex = 40
        Me.ModeLabel.Text = "19"
        Me.ModeLabel.UseVisualStyleBackColor = False
        '
        'cmdEvents18
        '
        Me.ThemeLabel.BackColor = System.Drawing.Color.DodgerBlue
        Me.ThemeLabel.ActiveImage = Nothing
        Me.ThemeLabel.FlatAppearance.BorderSize = 0
        Me.ThemeLabel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ThemeLabel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ThemeLabel.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ThemeLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ThemeLabel.ForeColor = System.Drawing.Color.White
        Me.ThemeLabel.Location = New System.Drawing.Point(632, 43)
        Me.ThemeLabel.Name = "cmdEvents18"
        Me.ThemeLabel.CornerRadius = 0
        Me.ThemeLabel.Size = New System.Drawing.Size(37, 33)
        Me.ThemeLabel.TabIndex = 39
        Me.ThemeLabel.Text = "18"
        Me.ThemeLabel.UseVisualStyleBackColor = False
        '
        'cmdEvents17
        '
        Me.ScopeLabel.BackColor = System.Drawing.Color.DodgerBlue
        Me.ScopeLabel.ActiveImage = Nothing
        Me.ScopeLabel.FlatAppearance.BorderSize = 0
        Me.ScopeLabel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ScopeLabel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ScopeLabel.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ScopeLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ScopeLabel.ForeColor = System.Drawing.Color.White
        Me.ScopeLabel.Location = New System.Drawing.Point(595, 43)
        Me.ScopeLabel.Name = "cmdEvents17"
        Me.ScopeLabel.CornerRadius = 0
        Me.ScopeLabel.Size = New System.Drawing.Size(37, 33)
        Me.ScopeLabel.TabIndex = 38
        Me.ScopeLabel.Text = "17"
        Me.ScopeLabel.UseVisualStyleBackColor = False
        '
        'cmdEvents16
        '
        Me.RegionLabel.BackColor = System.Drawing.Color.DodgerBlue
        Me.RegionLabel.ActiveImage = Nothing
        Me.RegionLabel.FlatAppearance.BorderSize = 0
        Me.RegionLabel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.RegionLabel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.RegionLabel.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RegionLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RegionLabel.ForeColor = System.Drawing.Color.White
        Me.RegionLabel.Location = New System.Drawing.Point(558, 43)
        Me.RegionLabel.Name = "cmdEvents16"
        Me.RegionLabel.CornerRadius = 0
        Me.RegionLabel.Size = New System.Drawing.Size(37, 33)
        Me.RegionLabel.TabIndex = 37
        Me.RegionLabel.Text = "16"
        Me.RegionLabel.UseVisualStyleBackColor = False
        '
        'cmdEvents15
        '
        Me.LanguageLabel.BackColor = System.Drawing.Color.DodgerBlue
        Me.LanguageLabel.ActiveImage = Nothing
        Me.LanguageLabel.FlatAppearance.BorderSize = 0
        Me.LanguageLabel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LanguageLabel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LanguageLabel.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.LanguageLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LanguageLabel.ForeColor = System.Drawing.Color.White
        Me.LanguageLabel.Location = New System.Drawing.Point(521, 43)
        Me.LanguageLabel.Name = "cmdEvents15"
        Me.LanguageLabel.CornerRadius = 0
        Me.LanguageLabel.Size = New System.Drawing.Size(37, 33)
        Me.LanguageLabel.TabIndex = 36
        Me.LanguageLabel.Text = "15"
        Me.LanguageLabel.UseVisualStyleBackColor = False
        '
        'cmdEvents14
        '
        Me.FormatLabel.BackColor = System.Drawing.Color.DodgerBlue
        Me.FormatLabel.ActiveImage = Nothing
        Me.FormatLabel.FlatAppearance.BorderSize = 0
        Me.FormatLabel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FormatLabel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FormatLabel.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FormatLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormatLabel.ForeColor = System.Drawing.Color.White
        Me.FormatLabel.Location = New System.Drawing.Point(484, 43)
        Me.FormatLabel.Name = "cmdEvents14"
        Me.FormatLabel.CornerRadius = 0
        Me.FormatLabel.Size = New System.Drawing.Size(37, 33)
        Me.FormatLabel.TabIndex = 35
        Me.FormatLabel.Text = "14"
        Me.FormatLabel.UseVisualStyleBackColor = False
        '
        'cmdEvents13
        '
        Me.EncodingLabel.BackColor = System.Drawing.Color.DodgerBlue
        Me.EncodingLabel.ActiveImage = Nothing
        Me.EncodingLabel.FlatAppearance.BorderSize = 0
        Me.EncodingLabel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.EncodingLabel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.EncodingLabel.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.EncodingLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EncodingLabel.ForeColor = System.Drawing.Color.White
        Me.EncodingLabel.Location = New System.Drawing.Point(447, 43)
        Me.EncodingLabel.Name = "cmdEvents13"
        Me.EncodingLabel.CornerRadius = 0
        Me.EncodingLabel.Size = New System.Drawing.Size(37, 33)
        Me.EncodingLabel.TabIndex = 34
        Me.EncodingLabel.Text = "13"
        Me.EncodingLabel.UseVisualStyleBackColor = False
        '
        'cmdEvents12
        '
        Me.SourceLabel.BackColor = System.Drawing.Color.DodgerBlue
        Me.SourceLabel.ActiveImage = Nothing
        Me.SourceLabel.FlatAppearance.BorderSize = 0
        Me.SourceLabel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SourceLabel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SourceLabel.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SourceLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SourceLabel.ForeColor = System.Drawing.Color.White
        Me.SourceLabel.Location = New System.Drawing.Point(410, 43)
        Me.SourceLabel.Name = "cmdEvents12"
        Me.SourceLabel.CornerRadius = 0
        Me.SourceLabel.Size = New System.Drawing.Size(37, 33)
        Me.SourceLabel.TabIndex = 33
        Me.SourceLabel.Text = "12"
        Me.SourceLabel.UseVisualStyleBackColor = False
        '
        'cmdEvents11
        '
        Me.TargetLabel.BackColor = System.Drawing.Color.DodgerBlue
        Me.TargetLabel.ActiveImage = Nothing
        Me.TargetLabel.FlatAppearance.BorderSize = 0
        Me.TargetLabel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TargetLabel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TargetLabel.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TargetLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TargetLabel.ForeColor = System.Drawing.Color.White
        Me.TargetLabel.Location = New System.Drawing.Point(373, 43)
        Me.TargetLabel.Name = "cmdEvents11"
        Me.TargetLabel.CornerRadius = 0
        Me.TargetLabel.Size = New System.Drawing.Size(37, 33)
        Me.TargetLabel.TabIndex = 32
        Me.TargetLabel.Text = "11"
        Me.TargetLabel.UseVisualStyleBackColor = False
        '
        'cmdEvents10
        '
        Me.PriorityLabel.BackColor = System.Drawing.Color.DodgerBlue
        Me.PriorityLabel.ActiveImage = Nothing
        Me.PriorityLabel.FlatAppearance.BorderSize = 0
        Me.PriorityLabel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PriorityLabel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PriorityLabel.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PriorityLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PriorityLabel.ForeColor = System.Drawing.Color.White
        Me.PriorityLabel.Location = New System.Drawing.Point(336, 43)
        Me.PriorityLabel.Name = "cmdEvents10"
        Me.PriorityLabel.CornerRadius = 0
        Me.PriorityLabel.Size = New System.Drawing.Size(37, 33)
        Me.PriorityLabel.TabIndex = 31
        Me.PriorityLabel.Text = "10"
        Me.PriorityLabel.UseVisualStyleBackColor = False
        '
        'cmdEvents9
        '
        Me.DetailLabel.BackColor = System.Drawing.Color.DodgerBlue
        Me.DetailLabel.ActiveImage = Nothing
        Me.DetailLabel.FlatAppearance.BorderSize = 0
        Me.DetailLabel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DetailLabel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DetailLabel.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DetailLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DetailLabel.ForeColor = System.Drawing.Color.White
        Me.DetailLabel.Location = New System.Drawing.Point(299, 43)
        Me.DetailLabel.Name = "cmdEvents9"
        Me.DetailLabel.CornerRadius = 0
        Me.DetailLabel.Size = New System.Drawing.Size(37, 33)
        Me.DetailLabel.TabIndex = 30
        Me.DetailLabel.Text = "9"
        Me.DetailLabel.UseVisualStyleBackColor = False
        '
        'cmdEvents8
        '
        Me.FooterLabel.BackColor = System.Drawing.Color.DodgerBlue
        Me.FooterLabel.ActiveImage = Nothing
        Me.FooterLabel.FlatAppearance.BorderSize = 0
        Me.FooterLabel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FooterLabel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FooterLabel.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FooterLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FooterLabel.ForeColor = System.Drawing.Color.White
        Me.FooterLabel.Location = New System.Drawing.Point(262, 43)
        Me.FooterLabel.Name = "cmdEvents8"
        Me.FooterLabel.CornerRadius = 0
        Me.FooterLabel.Size = New System.Drawing.Size(37, 33)
        Me.FooterLabel.TabIndex = 29
        Me.FooterLabel.Text = "8"
        Me.FooterLabel.UseVisualStyleBackColor = False
        '
        'cmdEvents7
        '
        Me.ValueLabel.BackColor = System.Drawing.Color.DodgerBlue
        Me.ValueLabel.ActiveImage = Nothing
        Me.ValueLabel.FlatAppearance.BorderSize = 0
        Me.ValueLabel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ValueLabel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ValueLabel.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ValueLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ValueLabel.ForeColor = System.Drawing.Color.White
        Me.ValueLabel.Location = New System.Drawing.Point(225, 43)
        Me.ValueLabel.Name = "cmdEvents7"
        Me.ValueLabel.CornerRadius = 0
        Me.ValueLabel.Size = New System.Drawing.Size(37, 33)
        Me.ValueLabel.TabIndex = 28
        Me.ValueLabel.Text = "7"
        Me.ValueLabel.UseVisualStyleBackColor = False
        '
        'cmdEvents6
        '
        Me.UnitLabel.BackColor = System.Drawing.Color.DodgerBlue
        Me.UnitLabel.ActiveImage = Nothing
        Me.UnitLabel.FlatAppearance.BorderSize = 0
        Me.UnitLabel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.UnitLabel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.UnitLabel.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.UnitLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UnitLabel.ForeColor = System.Drawing.Color.White
        Me.UnitLabel.Location = New System.Drawing.Point(188, 43)
        Me.UnitLabel.Name = "cmdEvents6"
        Me.UnitLabel.CornerRadius = 0
        Me.UnitLabel.Size = New System.Drawing.Size(37, 33)
        Me.UnitLabel.TabIndex = 27
        Me.UnitLabel.Text = "6"
        Me.UnitLabel.UseVisualStyleBackColor = False
        '
        'cmdEvents5
        '
        Me.ScaleLabel.BackColor = System.Drawing.Color.DodgerBlue
        Me.ScaleLabel.ActiveImage = Nothing
        Me.ScaleLabel.FlatAppearance.BorderSize = 0
        Me.ScaleLabel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ScaleLabel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ScaleLabel.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ScaleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ScaleLabel.ForeColor = System.Drawing.Color.White
        Me.ScaleLabel.Location = New System.Drawing.Point(151, 43)
        Me.ScaleLabel.Name = "cmdEvents5"
        Me.ScaleLabel.CornerRadius = 0
        Me.ScaleLabel.Size = New System.Drawing.Size(37, 33)
        Me.ScaleLabel.TabIndex = 26
        Me.ScaleLabel.Text = "5"
        Me.ScaleLabel.UseVisualStyleBackColor = False
        '
        'txtSearch
        '
        Me.CategoryCombo.BackColor = System.Drawing.Color.Black
        Me.CategoryCombo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CategoryCombo.ForeColor = System.Drawing.Color.White
        Me.CategoryCombo.FormattingEnabled = True
        Me.CategoryCombo.Location = New System.Drawing.Point(425, 7)
        Me.CategoryCombo.Name = "txtSearch"
        Me.CategoryCombo.Size = New System.Drawing.Size(102, 21)
        Me.CategoryCombo.Sorted = True
        Me.CategoryCombo.TabIndex = 25
        '
        'cmdSearchClear
        '
        Me.StatusLabel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.StatusLabel3.ActiveImage = Nothing
        Me.StatusLabel3.FlatAppearance.BorderSize = 0
        Me.StatusLabel3.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.StatusLabel3.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.StatusLabel3.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.StatusLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusLabel3.ForeColor = System.Drawing.Color.White
        Me.StatusLabel3.Image = My.Resources.Resources.s
        Me.StatusLabel3.Location = New System.Drawing.Point(555, 5)
        Me.StatusLabel3.Name = "cmdSearchClear"
        Me.StatusLabel3.CornerRadius = 0
        Me.StatusLabel3.Size = New System.Drawing.Size(24, 24)
        Me.StatusLabel3.TabIndex = 24
        Me.StatusLabel3.Tag = ""
        Me.StatusLabel3.UseVisualStyleBackColor = False
        '
        'cmdSearch
        '
        Me.IconPicture.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.IconPicture.ActiveImage = Nothing
        Me.IconPicture.FlatAppearance.BorderSize = 0
        Me.IconPicture.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.IconPicture.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.IconPicture.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.IconPicture.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IconPicture.ForeColor = System.Drawing.Color.White
        Me.IconPicture.Image = My.Resources.Resources.zzza
        Me.IconPicture.Location = New System.Drawing.Point(529, 5)
        Me.IconPicture.Name = "cmdSearch"
        Me.IconPicture.CornerRadius = 0
        Me.IconPicture.Size = New System.Drawing.Size(24, 24)
        Me.IconPicture.TabIndex = 23
        Me.IconPicture.Tag = ""
        Me.IconPicture.UseVisualStyleBackColor = False
        '
        'cmdReplayLive
        '
        Me.SearchButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.SearchButton.ActiveImage = Nothing
        Me.SearchButton.FlatAppearance.BorderSize = 0
        Me.SearchButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.SearchButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.SearchButton.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SearchButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SearchButton.ForeColor = System.Drawing.Color.White
        Me.SearchButton.Location = New System.Drawing.Point(589, 3)
        Me.SearchButton.Name = "cmdReplayLive"
        Me.SearchButton.CornerRadius = 0
        Me.SearchButton.Size = New System.Drawing.Size(90, 30)
        Me.SearchButton.TabIndex = 9
        Me.SearchButton.Text = "Live"
        Me.SearchButton.UseVisualStyleBackColor = False
        '
        'cmdMonitors
        '
        Me.HelpLinkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpLinkButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.HelpLinkButton.ActiveImage = Nothing
        Me.HelpLinkButton.FlatAppearance.BorderSize = 0
        Me.HelpLinkButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.HelpLinkButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.HelpLinkButton.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.HelpLinkButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpLinkButton.ForeColor = System.Drawing.Color.White
        Me.HelpLinkButton.Location = New System.Drawing.Point(1037, 3)
        Me.HelpLinkButton.Name = "cmdMonitors"
        Me.HelpLinkButton.CornerRadius = 0
        Me.HelpLinkButton.Size = New System.Drawing.Size(120, 30)
        Me.HelpLinkButton.TabIndex = 21
        Me.HelpLinkButton.Tag = "3"
        Me.HelpLinkButton.Text = "Monitors"
        Me.HelpLinkButton.UseVisualStyleBackColor = False
        Me.HelpLinkButton.Visible = False
        '
        'cmdEvents4
        '
        Me.PrimaryButton.BackColor = System.Drawing.Color.DodgerBlue
        Me.PrimaryButton.ActiveImage = Nothing
        Me.PrimaryButton.FlatAppearance.BorderSize = 0
        Me.PrimaryButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PrimaryButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PrimaryButton.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PrimaryButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PrimaryButton.ForeColor = System.Drawing.Color.White
        Me.PrimaryButton.Location = New System.Drawing.Point(114, 43)
        Me.PrimaryButton.Name = "cmdEvents4"
        Me.PrimaryButton.CornerRadius = 0
        Me.PrimaryButton.Size = New System.Drawing.Size(37, 33)
        Me.PrimaryButton.TabIndex = 7
        Me.PrimaryButton.Text = "4"
        Me.PrimaryButton.UseVisualStyleBackColor = False
        '
        'cmdEvents3
        '
        Me.SecondaryButton.BackColor = System.Drawing.Color.DodgerBlue
        Me.SecondaryButton.ActiveImage = Nothing
        Me.SecondaryButton.FlatAppearance.BorderSize = 0
        Me.SecondaryButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SecondaryButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SecondaryButton.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SecondaryButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SecondaryButton.ForeColor = System.Drawing.Color.White
        Me.SecondaryButton.Location = New System.Drawing.Point(77, 43)
        Me.SecondaryButton.Name = "cmdEvents3"
        Me.SecondaryButton.CornerRadius = 0
        Me.SecondaryButton.Size = New System.Drawing.Size(37, 33)
        Me.SecondaryButton.TabIndex = 6
        Me.SecondaryButton.Text = "3"
        Me.SecondaryButton.UseVisualStyleBackColor = False
        '
        'cmdEvents2
        '
        Me.TertiaryButton.BackColor = System.Drawing.Color.DodgerBlue
        Me.TertiaryButton.ActiveImage = Nothing
        Me.TertiaryButton.FlatAppearance.BorderSize = 0
        Me.TertiaryButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TertiaryButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TertiaryButton.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TertiaryButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TertiaryButton.ForeColor = System.Drawing.Color.White
        Me.TertiaryButton.Location = New System.Drawing.Point(40, 43)
        Me.TertiaryButton.Name = "cmdEvents2"
        Me.TertiaryButton.CornerRadius = 0
        Me.TertiaryButton.Size = New System.Drawing.Size(37, 33)
        Me.TertiaryButton.TabIndex = 5
        Me.TertiaryButton.Text = "2"
        Me.TertiaryButton.UseVisualStyleBackColor = False
        '
        'cmdEvents1
        '
        Me.CancelButton.BackColor = System.Drawing.Color.DodgerBlue
        Me.CancelButton.ActiveImage = Nothing
        Me.CancelButton.FlatAppearance.BorderSize = 0
        Me.CancelButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CancelButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CancelButton.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CancelButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CancelButton.ForeColor = System.Drawing.Color.White
        Me.CancelButton.Location = New System.Drawing.Point(3, 43)
        Me.CancelButton.Name = "cmdEvents1"
        Me.CancelButton.CornerRadius = 0
        Me.CancelButton.Size = New System.Drawing.Size(37, 33)
        Me.CancelButton.TabIndex = 4
        Me.CancelButton.Text = "1"
        Me.CancelButton.UseVisualStyleBackColor = False
        '
        'lblPreview
        '
        Me.StatusLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusLabel2.ForeColor = System.Drawing.Color.White
        Me.StatusLabel2.Location = New System.Drawing.Point(116, 37)
        Me.StatusLabel2.Name = "lblPreview"
        Me.StatusLabel2.Size = New System.Drawing.Size(28, 21)
        Me.StatusLabel2.TabIndex = 12
        Me.StatusLabel2.Text = "B"
        Me.StatusLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.StatusLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusLabel.ForeColor = System.Drawing.Color.White
        Me.StatusLabel.Location = New System.Drawing.Point(3, 21)
        Me.StatusLabel.Name = "Label1"
        Me.StatusLabel.Size = New System.Drawing.Size(38, 21)
        Me.StatusLabel.TabIndex = 9
        Me.StatusLabel.Text = "Mark"
        Me.StatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pReplayTimer
        '
        Me.ToolbarPanel.Controls.Add(Me.MainPanel)
        Me.ToolbarPanel.Controls.Add(Me.RefreshButton)
        Me.ToolbarPanel.Controls.Add(Me.ExportButton)
        Me.ToolbarPanel.Controls.Add(Me.DeleteButton)
        Me.ToolbarPanel.Controls.Add(Me.StatusLabel)
        Me.ToolbarPanel.Controls.Add(Me.MoveButton)
        Me.ToolbarPanel.Controls.Add(Me.CopyButton)
        Me.ToolbarPanel.Controls.Add(Me.HelpButton)
        Me.ToolbarPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolbarPanel.Location = New System.Drawing.Point(0, 181)
        Me.ToolbarPanel.Name = "pReplayTimer"
        Me.ToolbarPanel.Size = New System.Drawing.Size(1160, 69)
        Me.ToolbarPanel.TabIndex = 9
        '
        'pControl
        '
        Me.MainPanel.Controls.Add(Me.RowContextMenu)
        Me.MainPanel.Controls.Add(Me.CaptionLabel)
        Me.MainPanel.Controls.Add(Me.MenuSeparator2)
        Me.MainPanel.Controls.Add(Me.LimitLabel)
        Me.MainPanel.Controls.Add(Me.TagLabel)
        Me.MainPanel.Controls.Add(Me.OwnerLabel)
        Me.MainPanel.Controls.Add(Me.AuthorLabel)
        Me.MainPanel.Controls.Add(Me.VersionLabel)
        Me.MainPanel.Controls.Add(Me.OffsetLabel)
        Me.MainPanel.Controls.Add(Me.WidthLabel)
        Me.MainPanel.Controls.Add(Me.HeightLabel)
        Me.MainPanel.Controls.Add(Me.LogoPicture)
        Me.MainPanel.Controls.Add(Me.UndoButton)
        Me.MainPanel.Controls.Add(Me.FilterButton)
        Me.MainPanel.Controls.Add(Me.RedoButton)
        Me.MainPanel.Controls.Add(Me.CutButton)
        Me.MainPanel.Controls.Add(Me.StopButton)
        Me.MainPanel.Controls.Add(Me.PasteButton)
        Me.MainPanel.Controls.Add(Me.PlayButton)
        Me.MainPanel.Controls.Add(Me.HintLabel)
        Me.MainPanel.Controls.Add(Me.NextButton)
        Me.MainPanel.Controls.Add(Me.PreviousButton)
        Me.MainPanel.Controls.Add(Me.ResizeButton)
        Me.MainPanel.Location = New System.Drawing.Point(331, 3)
        Me.MainPanel.Name = "pControl"
        Me.MainPanel.Size = New System.Drawing.Size(514, 63)
        Me.MainPanel.TabIndex = 24
        '
        'cmdAAngle8
        '
        Me.RowContextMenu.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.RowContextMenu.ActiveImage = Nothing
        Me.RowContextMenu.FlatAppearance.BorderSize = 0
        Me.RowContextMenu.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.RowContextMenu.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.RowContextMenu.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RowContextMenu.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RowContextMenu.ForeColor = System.Drawing.Color.White
        Me.RowContextMenu.Location = New System.Drawing.Point(433, 3)
        Me.RowContextMenu.Name = "cmdAAngle8"
        Me.RowContextMenu.CornerRadius = 0
        Me.RowContextMenu.Size = New System.Drawing.Size(32, 28)
        Me.RowContextMenu.TabIndex = 34
        Me.RowContextMenu.Tag = "7"
        Me.RowContextMenu.Text = "8"
        Me.RowContextMenu.UseVisualStyleBackColor = False
        '
        'cmdAAngle7
        '
        Me.CaptionLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.CaptionLabel.ActiveImage = Nothing
        Me.CaptionLabel.FlatAppearance.BorderSize = 0
        Me.CaptionLabel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.CaptionLabel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.CaptionLabel.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CaptionLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CaptionLabel.ForeColor = System.Drawing.Color.White
        Me.CaptionLabel.Location = New System.Drawing.Point(398, 3)
        Me.CaptionLabel.Name = "cmdAAngle7"
        Me.CaptionLabel.CornerRadius = 0
        Me.CaptionLabel.Size = New System.Drawing.Size(32, 28)
        Me.CaptionLabel.TabIndex = 33
        Me.CaptionLabel.Tag = "6"
        Me.CaptionLabel.Text = "7"
        Me.CaptionLabel.UseVisualStyleBackColor = False
        '
        'cmdAAngle6
        '
        Me.MenuSeparator2.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.MenuSeparator2.ActiveImage = Nothing
        Me.MenuSeparator2.FlatAppearance.BorderSize = 0
        Me.MenuSeparator2.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.MenuSeparator2.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.MenuSeparator2.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.MenuSeparator2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MenuSeparator2.ForeColor = System.Drawing.Color.White
        Me.MenuSeparator2.Location = New System.Drawing.Point(363, 3)
        Me.MenuSeparator2.Name = "cmdAAngle6"
        Me.MenuSeparator2.CornerRadius = 0
        Me.MenuSeparator2.Size = New System.Drawing.Size(32, 28)
        Me.MenuSeparator2.TabIndex = 32
        Me.MenuSeparator2.Tag = "5"
        Me.MenuSeparator2.Text = "6"
        Me.MenuSeparator2.UseVisualStyleBackColor = False
        '
        'cmdBAngle5
        '
        Me.LimitLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.LimitLabel.ActiveImage = Nothing
        Me.LimitLabel.FlatAppearance.BorderSize = 0
        Me.LimitLabel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.LimitLabel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.LimitLabel.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.LimitLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LimitLabel.ForeColor = System.Drawing.Color.White
        Me.LimitLabel.Location = New System.Drawing.Point(328, 33)
        Me.LimitLabel.Name = "cmdBAngle5"
        Me.LimitLabel.CornerRadius = 0
        Me.LimitLabel.Size = New System.Drawing.Size(32, 28)
        Me.LimitLabel.TabIndex = 27
        Me.LimitLabel.Tag = "4"
        Me.LimitLabel.Text = "5"
        Me.LimitLabel.UseVisualStyleBackColor = False
        '
        'cmdAAngle5
        '
        Me.TagLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.TagLabel.ActiveImage = Nothing
        Me.TagLabel.FlatAppearance.BorderSize = 0
        Me.TagLabel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.TagLabel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.TagLabel.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TagLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TagLabel.ForeColor = System.Drawing.Color.White
        Me.TagLabel.Location = New System.Drawing.Point(328, 3)
        Me.TagLabel.Name = "cmdAAngle5"
        Me.TagLabel.CornerRadius = 0
        Me.TagLabel.Size = New System.Drawing.Size(32, 28)
        Me.TagLabel.TabIndex = 31
        Me.TagLabel.Tag = "4"
        Me.TagLabel.Text = "5"
        Me.TagLabel.UseVisualStyleBackColor = False
        '
        'cmdBAngle6
        '
        Me.OwnerLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.OwnerLabel.ActiveImage = Nothing
        Me.OwnerLabel.FlatAppearance.BorderSize = 0
        Me.OwnerLabel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.OwnerLabel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.OwnerLabel.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OwnerLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OwnerLabel.ForeColor = System.Drawing.Color.White
        Me.OwnerLabel.Location = New System.Drawing.Point(363, 33)
        Me.OwnerLabel.Name = "cmdBAngle6"
        Me.OwnerLabel.CornerRadius = 0
        Me.OwnerLabel.Size = New System.Drawing.Size(32, 28)
        Me.OwnerLabel.TabIndex = 28
        Me.OwnerLabel.Tag = "5"
        Me.OwnerLabel.Text = "6"
        Me.OwnerLabel.UseVisualStyleBackColor = False
        '
        'cmdBAngle7
        '
        Me.AuthorLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.AuthorLabel.ActiveImage = Nothing
        Me.AuthorLabel.FlatAppearance.BorderSize = 0
        Me.AuthorLabel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.AuthorLabel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.AuthorLabel.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.AuthorLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AuthorLabel.ForeColor = System.Drawing.Color.White
        Me.AuthorLabel.Location = New System.Drawing.Point(398, 33)
        Me.AuthorLabel.Name = "cmdBAngle7"
        Me.AuthorLabel.CornerRadius = 0
        Me.AuthorLabel.Size = New System.Drawing.Size(32, 28)
        Me.AuthorLabel.TabIndex = 29
        Me.AuthorLabel.Tag = "6"
        Me.AuthorLabel.Text = "7"
        Me.AuthorLabel.UseVisualStyleBackColor = False
        '
        'cmdBAngle8
        '
        Me.VersionLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.VersionLabel.ActiveImage = Nothing
        Me.VersionLabel.FlatAppearance.BorderSize = 0
        Me.VersionLabel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.VersionLabel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.VersionLabel.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.VersionLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VersionLabel.ForeColor = System.Drawing.Color.White
        Me.VersionLabel.Location = New System.Drawing.Point(433, 33)
        Me.VersionLabel.Name = "cmdBAngle8"
        Me.VersionLabel.CornerRadius = 0
        Me.VersionLabel.Size = New System.Drawing.Size(32, 28)
        Me.VersionLabel.TabIndex = 30
        Me.VersionLabel.Tag = "7"
        Me.VersionLabel.Text = "8"
        Me.VersionLabel.UseVisualStyleBackColor = False
        '
        'cmdChannelAB
        '
        Me.OffsetLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.OffsetLabel.ActiveImage = Nothing
        Me.OffsetLabel.FlatAppearance.BorderSize = 0
        Me.OffsetLabel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.OffsetLabel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.OffsetLabel.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OffsetLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OffsetLabel.ForeColor = System.Drawing.Color.White
        Me.OffsetLabel.Location = New System.Drawing.Point(3, 18)
        Me.OffsetLabel.Name = "cmdChannelAB"
        Me.OffsetLabel.CornerRadius = 0
        Me.OffsetLabel.Size = New System.Drawing.Size(47, 28)
        Me.OffsetLabel.TabIndex = 26
        Me.OffsetLabel.Text = "A|B"
        Me.OffsetLabel.UseVisualStyleBackColor = False
        '
        'cmdChannelB
        '
        Me.WidthLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.WidthLabel.ActiveImage = Nothing
        Me.WidthLabel.FlatAppearance.BorderSize = 0
        Me.WidthLabel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.WidthLabel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.WidthLabel.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WidthLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WidthLabel.ForeColor = System.Drawing.Color.White
        Me.WidthLabel.Location = New System.Drawing.Point(90, 18)
        Me.WidthLabel.Name = "cmdChannelB"
        Me.WidthLabel.CornerRadius = 0
        Me.WidthLabel.Size = New System.Drawing.Size(32, 28)
        Me.WidthLabel.TabIndex = 25
        Me.WidthLabel.Text = "B"
        Me.WidthLabel.UseVisualStyleBackColor = False
        '
        'cmdChannelA
        '
        Me.HeightLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.HeightLabel.ActiveImage = Nothing
        Me.HeightLabel.FlatAppearance.BorderSize = 0
        Me.HeightLabel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.HeightLabel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.HeightLabel.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.HeightLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeightLabel.ForeColor = System.Drawing.Color.White
        Me.HeightLabel.Location = New System.Drawing.Point(54, 18)
        Me.HeightLabel.Name = "cmdChannelA"
        Me.HeightLabel.CornerRadius = 0
        Me.HeightLabel.Size = New System.Drawing.Size(32, 28)
        Me.HeightLabel.TabIndex = 24
        Me.HeightLabel.Text = "A"
        Me.HeightLabel.UseVisualStyleBackColor = False
        '
        'cmdReplayAPreview
        '
        Me.LogoPicture.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.LogoPicture.ActiveImage = Nothing
        Me.LogoPicture.FlatAppearance.BorderSize = 0
        Me.LogoPicture.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.LogoPicture.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.LogoPicture.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.LogoPicture.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LogoPicture.ForeColor = System.Drawing.Color.White
        Me.LogoPicture.Location = New System.Drawing.Point(150, 3)
        Me.LogoPicture.Name = "cmdReplayAPreview"
        Me.LogoPicture.CornerRadius = 0
        Me.LogoPicture.Size = New System.Drawing.Size(32, 28)
        Me.LogoPicture.TabIndex = 18
        Me.LogoPicture.Text = "P"
        Me.LogoPicture.UseVisualStyleBackColor = False
        '
        'cmdAAngle4
        '
        Me.UndoButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.UndoButton.ActiveImage = Nothing
        Me.UndoButton.FlatAppearance.BorderSize = 0
        Me.UndoButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.UndoButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.UndoButton.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.UndoButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UndoButton.ForeColor = System.Drawing.Color.White
        Me.UndoButton.Location = New System.Drawing.Point(293, 3)
        Me.UndoButton.Name = "cmdAAngle4"
        Me.UndoButton.CornerRadius = 0
        Me.UndoButton.Size = New System.Drawing.Size(32, 28)
        Me.UndoButton.TabIndex = 23
        Me.UndoButton.Tag = "3"
        Me.UndoButton.Text = "4"
        Me.UndoButton.UseVisualStyleBackColor = False
        '
        'cmdReplayBPreview
        '
        Me.FilterButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.FilterButton.ActiveImage = Nothing
        Me.FilterButton.FlatAppearance.BorderSize = 0
        Me.FilterButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.FilterButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.FilterButton.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FilterButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FilterButton.ForeColor = System.Drawing.Color.White
        Me.FilterButton.Location = New System.Drawing.Point(150, 33)
        Me.FilterButton.Name = "cmdReplayBPreview"
        Me.FilterButton.CornerRadius = 0
        Me.FilterButton.Size = New System.Drawing.Size(32, 28)
        Me.FilterButton.TabIndex = 8
        Me.FilterButton.Text = "P"
        Me.FilterButton.UseVisualStyleBackColor = False
        '
        'cmdAAngle3
        '
        Me.RedoButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.RedoButton.ActiveImage = Nothing
        Me.RedoButton.FlatAppearance.BorderSize = 0
        Me.RedoButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.RedoButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.RedoButton.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RedoButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RedoButton.ForeColor = System.Drawing.Color.White
        Me.RedoButton.Location = New System.Drawing.Point(258, 3)
        Me.RedoButton.Name = "cmdAAngle3"
        Me.RedoButton.CornerRadius = 0
        Me.RedoButton.Size = New System.Drawing.Size(32, 28)
        Me.RedoButton.TabIndex = 22
        Me.RedoButton.Tag = "2"
        Me.RedoButton.Text = "3"
        Me.RedoButton.UseVisualStyleBackColor = False
        '
        'cmdAAngle2
        '
        Me.CutButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.CutButton.ActiveImage = Nothing
        Me.CutButton.FlatAppearance.BorderSize = 0
        Me.CutButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.CutButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.CutButton.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CutButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CutButton.ForeColor = System.Drawing.Color.White
        Me.CutButton.Location = New System.Drawing.Point(223, 3)
        Me.CutButton.Name = "cmdAAngle2"
        Me.CutButton.CornerRadius = 0
        Me.CutButton.Size = New System.Drawing.Size(32, 28)
        Me.CutButton.TabIndex = 21
        Me.CutButton.Tag = "1"
        Me.CutButton.Text = "2"
        Me.CutButton.UseVisualStyleBackColor = False
        '
        'cmdPAngle1
        '
        Me.StopButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.StopButton.ActiveImage = Nothing
        Me.StopButton.FlatAppearance.BorderSize = 0
        Me.StopButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.StopButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.StopButton.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.StopButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StopButton.ForeColor = System.Drawing.Color.White
        Me.StopButton.Location = New System.Drawing.Point(188, 33)
        Me.StopButton.Name = "cmdPAngle1"
        Me.StopButton.CornerRadius = 0
        Me.StopButton.Size = New System.Drawing.Size(32, 28)
        Me.StopButton.TabIndex = 13
        Me.StopButton.Tag = "0"
        Me.StopButton.Text = "1"
        Me.StopButton.UseVisualStyleBackColor = False
        '
        'cmdAAngle1
        '
        Me.PasteButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.PasteButton.ActiveImage = Nothing
        Me.PasteButton.FlatAppearance.BorderSize = 0
        Me.PasteButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.PasteButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.PasteButton.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PasteButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PasteButton.ForeColor = System.Drawing.Color.White
        Me.PasteButton.Location = New System.Drawing.Point(188, 3)
        Me.PasteButton.Name = "cmdAAngle1"
        Me.PasteButton.CornerRadius = 0
        Me.PasteButton.Size = New System.Drawing.Size(32, 28)
        Me.PasteButton.TabIndex = 20
        Me.PasteButton.Tag = "0"
        Me.PasteButton.Text = "1"
        Me.PasteButton.UseVisualStyleBackColor = False
        '
        'cmdPAngle2
        '
        Me.PlayButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.PlayButton.ActiveImage = Nothing
        Me.PlayButton.FlatAppearance.BorderSize = 0
        Me.PlayButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.PlayButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.PlayButton.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PlayButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PlayButton.ForeColor = System.Drawing.Color.White
        Me.PlayButton.Location = New System.Drawing.Point(223, 33)
        Me.PlayButton.Name = "cmdPAngle2"
        Me.PlayButton.CornerRadius = 0
        Me.PlayButton.Size = New System.Drawing.Size(32, 28)
        Me.PlayButton.TabIndex = 14
        Me.PlayButton.Tag = "1"
        Me.PlayButton.Text = "2"
        Me.PlayButton.UseVisualStyleBackColor = False
        '
        'lblA
        '
        Me.HintLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HintLabel.ForeColor = System.Drawing.Color.White
        Me.HintLabel.Location = New System.Drawing.Point(116, 7)
        Me.HintLabel.Name = "lblA"
        Me.HintLabel.Size = New System.Drawing.Size(28, 21)
        Me.HintLabel.TabIndex = 19
        Me.HintLabel.Text = "A"
        Me.HintLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdPAngle3
        '
        Me.NextButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.NextButton.ActiveImage = Nothing
        Me.NextButton.FlatAppearance.BorderSize = 0
        Me.NextButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.NextButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.NextButton.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.NextButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NextButton.ForeColor = System.Drawing.Color.White
        Me.NextButton.Location = New System.Drawing.Point(258, 33)
        Me.NextButton.Name = "cmdPAngle3"
        Me.NextButton.CornerRadius = 0
        Me.NextButton.Size = New System.Drawing.Size(32, 28)
        Me.NextButton.TabIndex = 15
        Me.NextButton.Tag = "2"
        Me.NextButton.Text = "3"
        Me.NextButton.UseVisualStyleBackColor = False
        '
        'cmdPAngle4
        '
        Me.PreviousButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.PreviousButton.ActiveImage = Nothing
        Me.PreviousButton.FlatAppearance.BorderSize = 0
        Me.PreviousButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.PreviousButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.PreviousButton.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PreviousButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PreviousButton.ForeColor = System.Drawing.Color.White
        Me.PreviousButton.Location = New System.Drawing.Point(293, 33)
        Me.PreviousButton.Name = "cmdPAngle4"
        Me.PreviousButton.CornerRadius = 0
        Me.PreviousButton.Size = New System.Drawing.Size(32, 28)
        Me.PreviousButton.TabIndex = 16
        Me.PreviousButton.Tag = "3"
        Me.PreviousButton.Text = "4"
        Me.PreviousButton.UseVisualStyleBackColor = False
        '
        'cmdSwap
        '
        Me.ResizeButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.ResizeButton.ActiveImage = Nothing
        Me.ResizeButton.FlatAppearance.BorderSize = 0
        Me.ResizeButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.ResizeButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.ResizeButton.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ResizeButton.ForeColor = System.Drawing.Color.White
        Me.ResizeButton.Image = My.Resources.Resources.zzzo
        Me.ResizeButton.Location = New System.Drawing.Point(471, 14)
        Me.ResizeButton.Name = "cmdSwap"
        Me.ResizeButton.CornerRadius = 0
        Me.ResizeButton.Size = New System.Drawing.Size(34, 32)
        Me.ResizeButton.TabIndex = 17
        Me.ResizeButton.Tag = "3"
        Me.ResizeButton.UseVisualStyleBackColor = False
        '
        'cmdRMark20
        '
        Me.RefreshButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.RefreshButton.ActiveImage = Nothing
        Me.RefreshButton.FlatAppearance.BorderSize = 0
        Me.RefreshButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.RefreshButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.RefreshButton.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RefreshButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RefreshButton.ForeColor = System.Drawing.Color.White
        Me.RefreshButton.Location = New System.Drawing.Point(233, 16)
        Me.RefreshButton.Name = "cmdRMark20"
        Me.RefreshButton.CornerRadius = 0
        Me.RefreshButton.Size = New System.Drawing.Size(40, 30)
        Me.RefreshButton.TabIndex = 7
        Me.RefreshButton.Text = "- 20"
        Me.RefreshButton.UseVisualStyleBackColor = False
        '
        'cmdExport
        '
        Me.ExportButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ExportButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.ExportButton.ActiveImage = Nothing
        Me.ExportButton.FlatAppearance.BorderSize = 0
        Me.ExportButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.ExportButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.ExportButton.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ExportButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExportButton.ForeColor = System.Drawing.Color.White
        Me.ExportButton.Location = New System.Drawing.Point(1065, 18)
        Me.ExportButton.Name = "cmdExport"
        Me.ExportButton.CornerRadius = 0
        Me.ExportButton.Size = New System.Drawing.Size(81, 30)
        Me.ExportButton.TabIndex = 8
        Me.ExportButton.Text = "Export Clips"
        Me.ExportButton.UseVisualStyleBackColor = False
        '
        'cmdRMarkIn
        '
        Me.DeleteButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.DeleteButton.ActiveImage = Nothing
        Me.DeleteButton.FlatAppearance.BorderSize = 0
        Me.DeleteButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.DeleteButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.DeleteButton.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DeleteButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DeleteButton.ForeColor = System.Drawing.Color.White
        Me.DeleteButton.Location = New System.Drawing.Point(49, 16)
        Me.DeleteButton.Name = "cmdRMarkIn"
        Me.DeleteButton.CornerRadius = 0
        Me.DeleteButton.Size = New System.Drawing.Size(40, 30)
        Me.DeleteButton.TabIndex = 3
        Me.DeleteButton.Text = "In"
        Me.DeleteButton.UseVisualStyleBackColor = False
        '
        'cmdRMarkOut
        '
        Me.MoveButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.MoveButton.ActiveImage = Nothing
        Me.MoveButton.FlatAppearance.BorderSize = 0
        Me.MoveButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.MoveButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.MoveButton.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.MoveButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MoveButton.ForeColor = System.Drawing.Color.White
        Me.MoveButton.Location = New System.Drawing.Point(95, 16)
        Me.MoveButton.Name = "cmdRMarkOut"
        Me.MoveButton.CornerRadius = 0
        Me.MoveButton.Size = New System.Drawing.Size(40, 30)
        Me.MoveButton.TabIndex = 4
        Me.MoveButton.Text = "Out"
        Me.MoveButton.UseVisualStyleBackColor = False
        '
        'cmdRMark5
        '
        Me.CopyButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.CopyButton.ActiveImage = Nothing
        Me.CopyButton.FlatAppearance.BorderSize = 0
        Me.CopyButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.CopyButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.CopyButton.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CopyButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CopyButton.ForeColor = System.Drawing.Color.White
        Me.CopyButton.Location = New System.Drawing.Point(141, 16)
        Me.CopyButton.Name = "cmdRMark5"
        Me.CopyButton.CornerRadius = 0
        Me.CopyButton.Size = New System.Drawing.Size(40, 30)
        Me.CopyButton.TabIndex = 5
        Me.CopyButton.Text = "- 5"
        Me.CopyButton.UseVisualStyleBackColor = False
        '
        'cmdRMark10
        '
        Me.HelpButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.HelpButton.ActiveImage = Nothing
        Me.HelpButton.FlatAppearance.BorderSize = 0
        Me.HelpButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.HelpButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.HelpButton.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.HelpButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpButton.ForeColor = System.Drawing.Color.White
        Me.HelpButton.Location = New System.Drawing.Point(187, 16)
        Me.HelpButton.Name = "cmdRMark10"
        Me.HelpButton.CornerRadius = 0
        Me.HelpButton.Size = New System.Drawing.Size(40, 30)
        Me.HelpButton.TabIndex = 6
        Me.HelpButton.Text = "- 10"
        Me.HelpButton.UseVisualStyleBackColor = False
        '
        'tmrRPanelPulse
        '
        Me.UpdateTimer.Enabled = True
        '
        'cPlayMenu
        '
        Me.ItemContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenMenuItem, Me.RenameMenuItem, Me.DeleteMenuItem, Me.FileMenuItem})
        Me.ItemContextMenu.Name = "cPlayMenu"
        Me.ItemContextMenu.Size = New System.Drawing.Size(220, 92)
        '
        'tmPlayAll
        '
        Me.OpenMenuItem.Name = "tmPlayAll"
        Me.OpenMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.OpenMenuItem.Text = "Play All"
        '
        'tmPlaySelected
        '
        Me.RenameMenuItem.Name = "tmPlaySelected"
        Me.RenameMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.RenameMenuItem.Text = "Play Selected"
        '
        'tmPlaySequentally
        '
        Me.DeleteMenuItem.Name = "tmPlaySequentally"
        Me.DeleteMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.DeleteMenuItem.Text = "Play Each Angle of Selected"
        '
        'tmPlayID
        '
        Me.FileMenuItem.Name = "tmPlayID"
        Me.FileMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.FileMenuItem.Text = "Play by ID"
        '
        'pPositionHolder
        '
        Me.DetailsPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.DetailsPanel.Controls.Add(Me.ZoomSlider)
        Me.DetailsPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.DetailsPanel.Location = New System.Drawing.Point(0, 330)
        Me.DetailsPanel.Name = "pPositionHolder"
        Me.DetailsPanel.Size = New System.Drawing.Size(1160, 39)
        Me.DetailsPanel.TabIndex = 11
        '
        'tReplayPosition
        '
        Me.ZoomSlider.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.ZoomSlider.SliderTickColor = System.Drawing.Color.DarkGray
        Me.ZoomSlider.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ZoomSlider.LargeScrollStep = 1
        Me.ZoomSlider.Location = New System.Drawing.Point(0, 0)
        Me.ZoomSlider.RangeMaximum = 100
        Me.ZoomSlider.RangeMinimum = 0
        Me.ZoomSlider.Name = "tReplayPosition"
        Me.ZoomSlider.SliderOrientation = System.Windows.Forms.Orientation.Horizontal
        Me.ZoomSlider.Size = New System.Drawing.Size(1160, 39)
        Me.ZoomSlider.SmallScrollStep = 1
        Me.ZoomSlider.TabIndex = 10
        Me.ZoomSlider.SliderBarColor = System.Drawing.Color.DarkGray
        Me.ZoomSlider.TickInterval = 1
        Me.ZoomSlider.TickPlacement = System.Windows.Forms.TickStyle.BottomRight
        Me.ZoomSlider.ClampedValue = 0
        '
        'cMoveMenu
        '
        Me.ListContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExitMenuItem, Me.ExportMenuItem, Me.AboutMenuItem, Me.PrintMenuItem, Me.HelpMenuItem, Me.ToolStripSeparator2, Me.MoveToMenuItem, Me.CopyToMenuItem, Me.MenuSeparator, Me.PropertiesMenuItem})
        Me.ListContextMenu.Name = "cMoveMenu"
        Me.ListContextMenu.Size = New System.Drawing.Size(153, 214)
        '
        'tmCut
        '
        Me.ExitMenuItem.Name = "tmCut"
        Me.ExitMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ExitMenuItem.Text = "Cut"
        '
        'tmCopy
        '
        Me.ExportMenuItem.Name = "tmCopy"
        Me.ExportMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ExportMenuItem.Text = "Copy"
        '
        'tmPasteBefore
        '
        Me.AboutMenuItem.Name = "tmPasteBefore"
        Me.AboutMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.AboutMenuItem.Text = "Paste Before"
        '
        'tmPaste
        '
        Me.PrintMenuItem.Name = "tmPaste"
        Me.PrintMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.PrintMenuItem.Text = "Paste"
        '
        'tmDuplicate
        '
        Me.HelpMenuItem.Name = "tmDuplicate"
        Me.HelpMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.HelpMenuItem.Text = "Duplicate"
        '
        'ToolStripSeparator1
        '
        Me.MenuSeparator.Name = "ToolStripSeparator1"
        Me.MenuSeparator.Size = New System.Drawing.Size(149, 6)
        '
        'tmRemoveEvents
        '
        Me.PropertiesMenuItem.Name = "tmRemoveEvents"
        Me.PropertiesMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.PropertiesMenuItem.Text = "Remove"
        '
        'pControlHolder
        '
        Me.ContentPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.ContentPanel.Controls.Add(Me.ListPanel)
        Me.ContentPanel.Controls.Add(Me.SidePanel)
        Me.ContentPanel.Controls.Add(Me.SubtitleLabel2)
        Me.ContentPanel.Controls.Add(Me.ViewButton)
        Me.ContentPanel.Controls.Add(Me.SortButton)
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ContentPanel.Location = New System.Drawing.Point(0, 250)
        Me.ContentPanel.Name = "pControlHolder"
        Me.ContentPanel.Size = New System.Drawing.Size(1160, 50)
        Me.ContentPanel.TabIndex = 12
        '
        'pSpeedHolder
        '
        Me.ListPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListPanel.Controls.Add(Me.VolumeSlider)
        Me.ListPanel.Controls.Add(Me.PauseButton)
        Me.ListPanel.Controls.Add(Me.ExitButton)
        Me.ListPanel.Controls.Add(Me.MinimizeButton)
        Me.ListPanel.Controls.Add(Me.CloseButton)
        Me.ListPanel.Controls.Add(Me.MaximizeButton)
        Me.ListPanel.Location = New System.Drawing.Point(863, 3)
        Me.ListPanel.Name = "pSpeedHolder"
        Me.ListPanel.Size = New System.Drawing.Size(294, 45)
        Me.ListPanel.TabIndex = 25
        '
        'tSpeed
        '
        Me.VolumeSlider.SliderTickColor = System.Drawing.Color.DarkGray
        Me.VolumeSlider.LargeScrollStep = 1
        Me.VolumeSlider.Location = New System.Drawing.Point(194, 6)
        Me.VolumeSlider.RangeMaximum = 100
        Me.VolumeSlider.RangeMinimum = 0
        Me.VolumeSlider.Name = "tSpeed"
        Me.VolumeSlider.SliderOrientation = System.Windows.Forms.Orientation.Horizontal
        Me.VolumeSlider.Size = New System.Drawing.Size(97, 30)
        Me.VolumeSlider.SmallScrollStep = 1
        Me.VolumeSlider.TabIndex = 16
        Me.VolumeSlider.Text = "UiReplayTrackbar1"
        Me.VolumeSlider.SliderBarColor = System.Drawing.Color.DarkGray
        Me.VolumeSlider.TickInterval = 10
        Me.VolumeSlider.TickPlacement = System.Windows.Forms.TickStyle.BottomRight
        Me.VolumeSlider.ClampedValue = 100
        '
        'cmdSpeed75
        '
        Me.PauseButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.PauseButton.ActiveImage = Nothing
        Me.PauseButton.FlatAppearance.BorderSize = 0
        Me.PauseButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.PauseButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.PauseButton.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PauseButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PauseButton.ForeColor = System.Drawing.Color.White
        Me.PauseButton.Location = New System.Drawing.Point(116, 6)
        Me.PauseButton.Name = "cmdSpeed75"
        Me.PauseButton.CornerRadius = 0
        Me.PauseButton.Size = New System.Drawing.Size(36, 30)
        Me.PauseButton.TabIndex = 18
        Me.PauseButton.Tag = "75"
        Me.PauseButton.Text = "75%"
        Me.PauseButton.UseVisualStyleBackColor = False
        '
        'cmdSpeed33
        '
        Me.ExitButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.ExitButton.ActiveImage = Nothing
        Me.ExitButton.FlatAppearance.BorderSize = 0
        Me.ExitButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.ExitButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.ExitButton.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ExitButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExitButton.ForeColor = System.Drawing.Color.White
        Me.ExitButton.Location = New System.Drawing.Point(44, 6)
        Me.ExitButton.Name = "cmdSpeed33"
        Me.ExitButton.CornerRadius = 0
        Me.ExitButton.Size = New System.Drawing.Size(36, 30)
        Me.ExitButton.TabIndex = 19
        Me.ExitButton.Tag = "33"
        Me.ExitButton.Text = "33%"
        Me.ExitButton.UseVisualStyleBackColor = False
        '
        'cmdSpeed50
        '
        Me.MinimizeButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.MinimizeButton.ActiveImage = Nothing
        Me.MinimizeButton.FlatAppearance.BorderSize = 0
        Me.MinimizeButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.MinimizeButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.MinimizeButton.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.MinimizeButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MinimizeButton.ForeColor = System.Drawing.Color.White
        Me.MinimizeButton.Location = New System.Drawing.Point(80, 6)
        Me.MinimizeButton.Name = "cmdSpeed50"
        Me.MinimizeButton.CornerRadius = 0
        Me.MinimizeButton.Size = New System.Drawing.Size(36, 30)
        Me.MinimizeButton.TabIndex = 12
        Me.MinimizeButton.Tag = "50"
        Me.MinimizeButton.Text = "50%"
        Me.MinimizeButton.UseVisualStyleBackColor = False
        '
        'cmdSpeed100
        '
        Me.CloseButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.CloseButton.ActiveImage = Nothing
        Me.CloseButton.FlatAppearance.BorderSize = 0
        Me.CloseButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.CloseButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.CloseButton.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CloseButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CloseButton.ForeColor = System.Drawing.Color.White
        Me.CloseButton.Location = New System.Drawing.Point(152, 6)
        Me.CloseButton.Name = "cmdSpeed100"
        Me.CloseButton.CornerRadius = 0
        Me.CloseButton.Size = New System.Drawing.Size(36, 30)
        Me.CloseButton.TabIndex = 13
        Me.CloseButton.Tag = "100"
        Me.CloseButton.Text = "100%"
        Me.CloseButton.UseVisualStyleBackColor = False
        '
        'cmdSpeed25
        '
        Me.MaximizeButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.MaximizeButton.ActiveImage = Nothing
        Me.MaximizeButton.FlatAppearance.BorderSize = 0
        Me.MaximizeButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.MaximizeButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.MaximizeButton.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.MaximizeButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeButton.ForeColor = System.Drawing.Color.White
        Me.MaximizeButton.Location = New System.Drawing.Point(8, 6)
        Me.MaximizeButton.Name = "cmdSpeed25"
        Me.MaximizeButton.CornerRadius = 0
        Me.MaximizeButton.Size = New System.Drawing.Size(36, 30)
        Me.MaximizeButton.TabIndex = 11
        Me.MaximizeButton.Tag = "25"
        Me.MaximizeButton.Text = "25%"
        Me.MaximizeButton.UseVisualStyleBackColor = False
        '
        'pPlayback
        '
        Me.SidePanel.Controls.Add(Me.NoteLabel)
        Me.SidePanel.Controls.Add(Me.SubtitleLabel)
        Me.SidePanel.Controls.Add(Me.TitleLabel)
        Me.SidePanel.Controls.Add(Me.ShuffleButton)
        Me.SidePanel.Controls.Add(Me.SeekBar)
        Me.SidePanel.Controls.Add(Me.OpenButton)
        Me.SidePanel.Controls.Add(Me.ProgressButton)
        Me.SidePanel.Controls.Add(Me.ScrollButton)
        Me.SidePanel.Location = New System.Drawing.Point(365, 2)
        Me.SidePanel.Name = "pPlayback"
        Me.SidePanel.Size = New System.Drawing.Size(449, 46)
        Me.SidePanel.TabIndex = 10
        '
        'cmdSwitch
        '
        Me.NoteLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.NoteLabel.ActiveImage = Nothing
        Me.NoteLabel.FlatAppearance.BorderSize = 0
        Me.NoteLabel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.NoteLabel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.NoteLabel.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.NoteLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NoteLabel.ForeColor = System.Drawing.Color.White
        Me.NoteLabel.Image = My.Resources.Resources.zzv
        Me.NoteLabel.Location = New System.Drawing.Point(59, 7)
        Me.NoteLabel.Name = "cmdSwitch"
        Me.NoteLabel.CornerRadius = 0
        Me.NoteLabel.Size = New System.Drawing.Size(30, 30)
        Me.NoteLabel.TabIndex = 25
        Me.NoteLabel.UseVisualStyleBackColor = False
        '
        'cmdNext
        '
        Me.SubtitleLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.SubtitleLabel.ActiveImage = Nothing
        Me.SubtitleLabel.FlatAppearance.BorderSize = 0
        Me.SubtitleLabel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.SubtitleLabel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.SubtitleLabel.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SubtitleLabel.Font = New System.Drawing.Font("Webdings", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.SubtitleLabel.ForeColor = System.Drawing.Color.White
        Me.SubtitleLabel.Location = New System.Drawing.Point(305, 3)
        Me.SubtitleLabel.Name = "cmdNext"
        Me.SubtitleLabel.CornerRadius = 0
        Me.SubtitleLabel.Size = New System.Drawing.Size(45, 40)
        Me.SubtitleLabel.TabIndex = 24
        Me.SubtitleLabel.Text = ":"
        Me.SubtitleLabel.UseVisualStyleBackColor = False
        '
        'cmdPrevious
        '
        Me.TitleLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.TitleLabel.ActiveImage = Nothing
        Me.TitleLabel.FlatAppearance.BorderSize = 0
        Me.TitleLabel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.TitleLabel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.TitleLabel.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TitleLabel.Font = New System.Drawing.Font("Webdings", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.TitleLabel.ForeColor = System.Drawing.Color.White
        Me.TitleLabel.Location = New System.Drawing.Point(259, 3)
        Me.TitleLabel.Name = "cmdPrevious"
        Me.TitleLabel.CornerRadius = 0
        Me.TitleLabel.Size = New System.Drawing.Size(45, 40)
        Me.TitleLabel.TabIndex = 23
        Me.TitleLabel.Text = "9"
        Me.TitleLabel.UseVisualStyleBackColor = False
        '
        'cmdPlayLast
        '
        Me.ShuffleButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.ShuffleButton.ActiveImage = Nothing
        Me.ShuffleButton.FlatAppearance.BorderSize = 0
        Me.ShuffleButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.ShuffleButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.ShuffleButton.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ShuffleButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShuffleButton.ForeColor = System.Drawing.Color.White
        Me.ShuffleButton.Image = My.Resources.Resources.zzu
        Me.ShuffleButton.Location = New System.Drawing.Point(100, 3)
        Me.ShuffleButton.Name = "cmdPlayLast"
        Me.ShuffleButton.CornerRadius = 0
        Me.ShuffleButton.Size = New System.Drawing.Size(45, 40)
        Me.ShuffleButton.TabIndex = 21
        Me.ShuffleButton.UseVisualStyleBackColor = False
        '
        'cmdPlayEventsMenu
        '
        Me.SeekBar.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.SeekBar.ActiveImage = Nothing
        Me.SeekBar.FlatAppearance.BorderSize = 0
        Me.SeekBar.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.SeekBar.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.SeekBar.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SeekBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SeekBar.ForeColor = System.Drawing.Color.White
        Me.SeekBar.Location = New System.Drawing.Point(151, 3)
        Me.SeekBar.Name = "cmdPlayEventsMenu"
        Me.SeekBar.CornerRadius = 0
        Me.SeekBar.MenuOnClick = False
        Me.SeekBar.Size = New System.Drawing.Size(105, 40)
        Me.SeekBar.TabIndex = 22
        Me.SeekBar.Text = "Play Events"
        Me.SeekBar.UseVisualStyleBackColor = False
        '
        'cmdRPlayPause
        '
        Me.OpenButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.OpenButton.ActiveImage = Nothing
        Me.OpenButton.FlatAppearance.BorderSize = 0
        Me.OpenButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.OpenButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.OpenButton.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OpenButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OpenButton.ForeColor = System.Drawing.Color.White
        Me.OpenButton.Image = My.Resources.Resources.zzn
        Me.OpenButton.Location = New System.Drawing.Point(3, 2)
        Me.OpenButton.Name = "cmdRPlayPause"
        Me.OpenButton.CornerRadius = 0
        Me.OpenButton.Size = New System.Drawing.Size(45, 40)
        Me.OpenButton.TabIndex = 8
        Me.OpenButton.UseVisualStyleBackColor = False
        '
        'cmdMusic
        '
        Me.ProgressButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.ProgressButton.ActiveImage = Nothing
        Me.ProgressButton.FlatAppearance.BorderSize = 0
        Me.ProgressButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.ProgressButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.ProgressButton.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ProgressButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProgressButton.ForeColor = System.Drawing.Color.White
        Me.ProgressButton.Image = My.Resources.Resources.zzd
        Me.ProgressButton.Location = New System.Drawing.Point(416, 8)
        Me.ProgressButton.Name = "cmdMusic"
        Me.ProgressButton.CornerRadius = 0
        Me.ProgressButton.Size = New System.Drawing.Size(30, 30)
        Me.ProgressButton.TabIndex = 17
        Me.ProgressButton.UseVisualStyleBackColor = False
        '
        'cmdLoop
        '
        Me.ScrollButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.ScrollButton.ActiveImage = Nothing
        Me.ScrollButton.FlatAppearance.BorderSize = 0
        Me.ScrollButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.ScrollButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.ScrollButton.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ScrollButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ScrollButton.ForeColor = System.Drawing.Color.White
        Me.ScrollButton.Location = New System.Drawing.Point(364, 8)
        Me.ScrollButton.Name = "cmdLoop"
        Me.ScrollButton.CornerRadius = 0
        Me.ScrollButton.Size = New System.Drawing.Size(46, 30)
        Me.ScrollButton.TabIndex = 20
        Me.ScrollButton.Text = "Loop"
        Me.ScrollButton.UseVisualStyleBackColor = False
        '
        'lblRemaining
        '
        Me.SubtitleLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SubtitleLabel2.ForeColor = System.Drawing.Color.Red
        Me.SubtitleLabel2.Location = New System.Drawing.Point(98, 0)
        Me.SubtitleLabel2.Name = "lblRemaining"
        Me.SubtitleLabel2.Size = New System.Drawing.Size(261, 48)
        Me.SubtitleLabel2.TabIndex = 21
        Me.SubtitleLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdConfig
        '
        Me.ViewButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.ViewButton.ActiveImage = Nothing
        Me.ViewButton.FlatAppearance.BorderSize = 0
        Me.ViewButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.ViewButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.ViewButton.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ViewButton.Font = New System.Drawing.Font("Wingdings", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.ViewButton.ForeColor = System.Drawing.Color.White
        Me.ViewButton.Image = My.Resources.Resources.m
        Me.ViewButton.Location = New System.Drawing.Point(6, 9)
        Me.ViewButton.Name = "cmdConfig"
        Me.ViewButton.CornerRadius = 0
        Me.ViewButton.Size = New System.Drawing.Size(35, 30)
        Me.ViewButton.TabIndex = 11
        Me.ViewButton.UseVisualStyleBackColor = False
        '
        'cmdRecButton
        '
        Me.SortButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.SortButton.ActiveImage = Nothing
        Me.SortButton.FlatAppearance.BorderSize = 0
        Me.SortButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.SortButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.SortButton.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SortButton.Font = New System.Drawing.Font("Wingdings", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.SortButton.ForeColor = System.Drawing.Color.White
        Me.SortButton.Location = New System.Drawing.Point(47, 4)
        Me.SortButton.Name = "cmdRecButton"
        Me.SortButton.CornerRadius = 0
        Me.SortButton.Size = New System.Drawing.Size(45, 40)
        Me.SortButton.TabIndex = 10
        Me.SortButton.Text = "l"
        Me.SortButton.UseVisualStyleBackColor = False
        '
        'pPositionLabelHolder
        '
        Me.FooterPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.FooterPanel.Controls.Add(Me.PositionZoomButton)
        Me.FooterPanel.Controls.Add(Me.HintLabel2)
        Me.FooterPanel.Controls.Add(Me.ThumbnailView)
        Me.FooterPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FooterPanel.Location = New System.Drawing.Point(0, 300)
        Me.FooterPanel.Name = "pPositionLabelHolder"
        Me.FooterPanel.Size = New System.Drawing.Size(1160, 30)
        Me.FooterPanel.TabIndex = 13
        '
        'cmdPositionZoom
        '
        Me.PositionZoomButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.PositionZoomButton.ActiveImage = Nothing
        Me.PositionZoomButton.FlatAppearance.BorderSize = 0
        Me.PositionZoomButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.PositionZoomButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.PositionZoomButton.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PositionZoomButton.Font = New System.Drawing.Font("Webdings", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.PositionZoomButton.ForeColor = System.Drawing.Color.White
        Me.PositionZoomButton.Image = My.Resources.Resources.zzza
        Me.PositionZoomButton.Location = New System.Drawing.Point(3, 2)
        Me.PositionZoomButton.Name = "cmdPositionZoom"
        Me.PositionZoomButton.CornerRadius = 0
        Me.PositionZoomButton.Size = New System.Drawing.Size(26, 26)
        Me.PositionZoomButton.TabIndex = 26
        Me.PositionZoomButton.UseVisualStyleBackColor = False
        '
        'cmdJumpNow
        '
        Me.HintLabel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HintLabel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.HintLabel2.ActiveImage = Nothing
        Me.HintLabel2.FlatAppearance.BorderSize = 0
        Me.HintLabel2.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.HintLabel2.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.HintLabel2.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.HintLabel2.Font = New System.Drawing.Font("Webdings", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.HintLabel2.ForeColor = System.Drawing.Color.White
        Me.HintLabel2.Location = New System.Drawing.Point(1123, 2)
        Me.HintLabel2.Name = "cmdJumpNow"
        Me.HintLabel2.CornerRadius = 0
        Me.HintLabel2.Size = New System.Drawing.Size(34, 26)
        Me.HintLabel2.TabIndex = 25
        Me.HintLabel2.Text = ":"
        Me.HintLabel2.UseVisualStyleBackColor = False
        '
        'lblReplayTime
        '
        Me.ThumbnailView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThumbnailView.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ThumbnailView.ForeColor = System.Drawing.Color.White
        Me.ThumbnailView.Location = New System.Drawing.Point(0, 0)
        Me.ThumbnailView.Name = "lblReplayTime"
        Me.ThumbnailView.Progress = 0!
        Me.ThumbnailView.Size = New System.Drawing.Size(1160, 30)
        Me.ThumbnailView.TabIndex = 0
        Me.ThumbnailView.Text = "00:00:00.000"
        Me.ThumbnailView.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cPositionMenu
        '
        Me.PositionContextMenu.Name = "cPositionMenu"
        Me.PositionContextMenu.Size = New System.Drawing.Size(61, 4)
        '
        'lstReplayEvents
        '
        Me.ChannelList.AllowDrop = True
        Me.ChannelList.BackColor = System.Drawing.Color.Black
        Me.ChannelList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ChannelList.b = 0!
        Me.ChannelList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.NumberColumn, Me.InColumn, Me.OutColumn, Me.DurationColumn, Me.StatusColumn, Me.Angle1Column, Me.Angle2Column, Me.Angle3Column, Me.TypeColumn2, Me.SizeColumn, Me.DateColumn, Me.TypeColumn, Me.PathColumn, Me.SelectColumn})
        Me.ChannelList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChannelList.ForeColor = System.Drawing.Color.White
        Me.ChannelList.FullRowSelect = True
        Me.ChannelList.HideSelection = False
        Me.ChannelList.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1, ListViewItem2, ListViewItem3})
        Me.ChannelList.Location = New System.Drawing.Point(0, 75)
        Me.ChannelList.Name = "lstReplayEvents"
        Me.ChannelList.OwnerDraw = True
        Me.ChannelList.PickedCamera = 0
        Me.ChannelList.Size = New System.Drawing.Size(1160, 106)
        Me.ChannelList.TabIndex = 8
        Me.ChannelList.UseCompatibleStateImageBehavior = False
        Me.ChannelList.View = System.Windows.Forms.View.Details
        '
        'colNumber
        '
        Me.NumberColumn.Text = ""
        Me.NumberColumn.Width = 35
        '
        'ColStartAt
        '
        Me.InColumn.Text = "In"
        Me.InColumn.Width = 110
        '
        'ColEndAt
        '
        Me.OutColumn.Text = "Out"
        Me.OutColumn.Width = 110
        '
        'colUpDown
        '
        Me.DurationColumn.Text = "Duration"
        Me.DurationColumn.Width = 110
        '
        'colSpeed
        '
        Me.StatusColumn.Text = "Speed"
        '
        'ColAngle1
        '
        Me.Angle1Column.Text = "1"
        Me.Angle1Column.Width = 150
        '
        'ColAngle2
        '
        Me.Angle2Column.Text = "2"
        Me.Angle2Column.Width = 150
        '
        'colAngle3
        '
        Me.Angle3Column.Text = "3"
        Me.Angle3Column.Width = 150
        '
        'colAngle4
        '
        Me.TypeColumn2.Text = "4"
        Me.TypeColumn2.Width = 150
        '
        'colAngle5
        '
        Me.SizeColumn.Text = "5"
        Me.SizeColumn.Width = 150
        '
        'colAngle6
        '
        Me.DateColumn.Text = "6"
        Me.DateColumn.Width = 150
        '
        'colAngle7
        '
        Me.TypeColumn.Text = "7"
        Me.TypeColumn.Width = 150
        '
        'colAngle8
        '
        Me.PathColumn.Text = "8"
        Me.PathColumn.Width = 150
        '
        'SelectColumn
        '
        Me.SelectColumn.Text = ""
        Me.SelectColumn.Width = 25
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(149, 6)
        '
        'tCopyTo
        '
        Me.CopyToMenuItem.Name = "tCopyTo"
        Me.CopyToMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.CopyToMenuItem.Text = "Copy To..."
        '
        'tMoveTo
        '
        Me.MoveToMenuItem.Name = "tMoveTo"
        Me.MoveToMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.MoveToMenuItem.Text = "Move To..."
        '
        'UIReplay
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(40, Byte), Integer))
        Me.Controls.Add(Me.ChannelList)
        Me.Controls.Add(Me.ToolbarPanel)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Controls.Add(Me.ContentPanel)
        Me.Controls.Add(Me.FooterPanel)
        Me.Controls.Add(Me.DetailsPanel)
        Me.Name = "UIReplay"
        Me.Size = New System.Drawing.Size(1160, 369)
        Me.HeaderPanel.ResumeLayout(False)
        Me.ToolbarPanel.ResumeLayout(False)
        Me.MainPanel.ResumeLayout(False)
        Me.ItemContextMenu.ResumeLayout(False)
        Me.DetailsPanel.ResumeLayout(False)
        CType(Me.ZoomSlider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ListContextMenu.ResumeLayout(False)
        Me.ContentPanel.ResumeLayout(False)
        Me.ListPanel.ResumeLayout(False)
        CType(Me.VolumeSlider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SidePanel.ResumeLayout(False)
        Me.FooterPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
