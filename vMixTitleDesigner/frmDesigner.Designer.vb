<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDesigner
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDesigner))
        Me.pTop = New System.Windows.Forms.Panel()
        Me.pProperties = New System.Windows.Forms.Panel()
        Me.pGrid = New System.Windows.Forms.PropertyGrid()
        Me.cboObject = New System.Windows.Forms.ComboBox()
        Me.pBackground = New System.Windows.Forms.Panel()
        Me.txtBackgroundImage = New System.Windows.Forms.TextBox()
        Me.lblBackgroundImage = New System.Windows.Forms.Label()
        Me.dlgOpen = New System.Windows.Forms.OpenFileDialog()
        Me.imgOpen = New System.Windows.Forms.OpenFileDialog()
        Me.dlgSave = New System.Windows.Forms.SaveFileDialog()
        Me.sStatus = New System.Windows.Forms.StatusStrip()
        Me.statusXY = New System.Windows.Forms.ToolStripStatusLabel()
        Me.statusXYValue = New System.Windows.Forms.ToolStripStatusLabel()
        Me.statusSize = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusSizeValue = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblZoomName = New System.Windows.Forms.ToolStripStatusLabel()
        Me.pContainer = New vMixTitleDesigner.ScrollPanel()
        Me.xHost = New System.Windows.Forms.Integration.ElementHost()
        Me.cmdDeleteBackground = New vMixTitleDesigner.UIButton()
        Me.cmdBrowseBackground = New vMixTitleDesigner.UIButton()
        Me.cmdSaveAs = New vMixTitleDesigner.UIButton()
        Me.cmdSave = New vMixTitleDesigner.UIButton()
        Me.cmdNew = New vMixTitleDesigner.UIButton()
        Me.cmdAddImage = New vMixTitleDesigner.UIButton()
        Me.cmdAddText = New vMixTitleDesigner.UIButton()
        Me.cmdOpen = New vMixTitleDesigner.UIButton()
        Me.pTop.SuspendLayout()
        Me.pProperties.SuspendLayout()
        Me.pBackground.SuspendLayout()
        Me.sStatus.SuspendLayout()
        Me.pContainer.SuspendLayout()
        Me.SuspendLayout()
        '
        'pTop
        '
        Me.pTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.pTop.Controls.Add(Me.cmdSaveAs)
        Me.pTop.Controls.Add(Me.cmdSave)
        Me.pTop.Controls.Add(Me.cmdNew)
        Me.pTop.Controls.Add(Me.cmdAddImage)
        Me.pTop.Controls.Add(Me.cmdAddText)
        Me.pTop.Controls.Add(Me.cmdOpen)
        Me.pTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pTop.Location = New System.Drawing.Point(0, 0)
        Me.pTop.Name = "pTop"
        Me.pTop.Size = New System.Drawing.Size(987, 52)
        Me.pTop.TabIndex = 0
        '
        'pProperties
        '
        Me.pProperties.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.pProperties.Controls.Add(Me.pGrid)
        Me.pProperties.Controls.Add(Me.cboObject)
        Me.pProperties.Controls.Add(Me.pBackground)
        Me.pProperties.Dock = System.Windows.Forms.DockStyle.Right
        Me.pProperties.Location = New System.Drawing.Point(759, 52)
        Me.pProperties.Name = "pProperties"
        Me.pProperties.Size = New System.Drawing.Size(228, 488)
        Me.pProperties.TabIndex = 1
        '
        'pGrid
        '
        Me.pGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pGrid.Location = New System.Drawing.Point(0, 112)
        Me.pGrid.Name = "pGrid"
        Me.pGrid.PropertySort = System.Windows.Forms.PropertySort.Categorized
        Me.pGrid.Size = New System.Drawing.Size(228, 376)
        Me.pGrid.TabIndex = 0
        Me.pGrid.ToolbarVisible = False
        '
        'cboObject
        '
        Me.cboObject.Dock = System.Windows.Forms.DockStyle.Top
        Me.cboObject.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboObject.FormattingEnabled = True
        Me.cboObject.Location = New System.Drawing.Point(0, 91)
        Me.cboObject.Name = "cboObject"
        Me.cboObject.Size = New System.Drawing.Size(228, 21)
        Me.cboObject.TabIndex = 2
        '
        'pBackground
        '
        Me.pBackground.Controls.Add(Me.cmdDeleteBackground)
        Me.pBackground.Controls.Add(Me.cmdBrowseBackground)
        Me.pBackground.Controls.Add(Me.txtBackgroundImage)
        Me.pBackground.Controls.Add(Me.lblBackgroundImage)
        Me.pBackground.Dock = System.Windows.Forms.DockStyle.Top
        Me.pBackground.Location = New System.Drawing.Point(0, 0)
        Me.pBackground.Name = "pBackground"
        Me.pBackground.Size = New System.Drawing.Size(228, 91)
        Me.pBackground.TabIndex = 1
        '
        'txtBackgroundImage
        '
        Me.txtBackgroundImage.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.txtBackgroundImage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtBackgroundImage.ForeColor = System.Drawing.Color.White
        Me.txtBackgroundImage.Location = New System.Drawing.Point(9, 34)
        Me.txtBackgroundImage.Name = "txtBackgroundImage"
        Me.txtBackgroundImage.ReadOnly = True
        Me.txtBackgroundImage.Size = New System.Drawing.Size(207, 20)
        Me.txtBackgroundImage.TabIndex = 1
        '
        'lblBackgroundImage
        '
        Me.lblBackgroundImage.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblBackgroundImage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBackgroundImage.ForeColor = System.Drawing.Color.White
        Me.lblBackgroundImage.Location = New System.Drawing.Point(0, 0)
        Me.lblBackgroundImage.Name = "lblBackgroundImage"
        Me.lblBackgroundImage.Size = New System.Drawing.Size(228, 23)
        Me.lblBackgroundImage.TabIndex = 0
        Me.lblBackgroundImage.Text = "Background Image"
        Me.lblBackgroundImage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dlgOpen
        '
        Me.dlgOpen.DefaultExt = "xaml"
        Me.dlgOpen.Filter = "XAML Files|*.xaml|All Files|*.*"
        '
        'imgOpen
        '
        Me.imgOpen.Filter = "All Images|*.png;*.jpg;*.jpeg;*.gif;*.bmp|PNG Files|*.png|JPEG Files|*.jpg|BITMAP" & _
            " Files|*.bmp|All Files|*.*"
        '
        'dlgSave
        '
        Me.dlgSave.DefaultExt = "xaml"
        Me.dlgSave.Filter = "XAML files|*.xaml|All files|*.*"
        '
        'sStatus
        '
        Me.sStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.statusXY, Me.statusXYValue, Me.statusSize, Me.StatusSizeValue, Me.lblZoomName})
        Me.sStatus.Location = New System.Drawing.Point(0, 540)
        Me.sStatus.Name = "sStatus"
        Me.sStatus.Size = New System.Drawing.Size(987, 22)
        Me.sStatus.TabIndex = 4
        Me.sStatus.Text = "StatusStrip1"
        '
        'statusXY
        '
        Me.statusXY.AutoSize = False
        Me.statusXY.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.statusXY.Name = "statusXY"
        Me.statusXY.Size = New System.Drawing.Size(30, 17)
        Me.statusXY.Text = "X,Y"
        '
        'statusXYValue
        '
        Me.statusXYValue.Name = "statusXYValue"
        Me.statusXYValue.Size = New System.Drawing.Size(22, 17)
        Me.statusXYValue.Text = "0,0"
        '
        'statusSize
        '
        Me.statusSize.AutoSize = False
        Me.statusSize.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.statusSize.Name = "statusSize"
        Me.statusSize.Size = New System.Drawing.Size(30, 17)
        Me.statusSize.Text = "Size"
        '
        'StatusSizeValue
        '
        Me.StatusSizeValue.Name = "StatusSizeValue"
        Me.StatusSizeValue.Size = New System.Drawing.Size(24, 17)
        Me.StatusSizeValue.Text = "0x0"
        '
        'lblZoomName
        '
        Me.lblZoomName.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblZoomName.Name = "lblZoomName"
        Me.lblZoomName.Size = New System.Drawing.Size(39, 17)
        Me.lblZoomName.Text = "Zoom"
        '
        'pContainer
        '
        Me.pContainer.AutoScroll = True
        Me.pContainer.AutoScrollMargin = New System.Drawing.Size(20, 20)
        Me.pContainer.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.pContainer.Controls.Add(Me.xHost)
        Me.pContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pContainer.Location = New System.Drawing.Point(0, 52)
        Me.pContainer.Name = "pContainer"
        Me.pContainer.Padding = New System.Windows.Forms.Padding(10)
        Me.pContainer.Size = New System.Drawing.Size(759, 488)
        Me.pContainer.TabIndex = 3
        '
        'xHost
        '
        Me.xHost.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.xHost.Location = New System.Drawing.Point(10, 10)
        Me.xHost.Name = "xHost"
        Me.xHost.Size = New System.Drawing.Size(739, 468)
        Me.xHost.TabIndex = 2
        Me.xHost.Child = Nothing
        '
        'cmdDeleteBackground
        '
        Me.cmdDeleteBackground.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.cmdDeleteBackground.ExtraText = Nothing
        Me.cmdDeleteBackground.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdDeleteBackground.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdDeleteBackground.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDeleteBackground.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDeleteBackground.ForeColor = System.Drawing.Color.White
        Me.cmdDeleteBackground.Location = New System.Drawing.Point(187, 58)
        Me.cmdDeleteBackground.Name = "cmdDeleteBackground"
        Me.cmdDeleteBackground.PaletteMode = vMixTitleDesigner.UIPaletteMode.VS2010LightBlue
        Me.cmdDeleteBackground.Size = New System.Drawing.Size(29, 26)
        Me.cmdDeleteBackground.TabIndex = 3
        Me.cmdDeleteBackground.Text = "X"
        Me.cmdDeleteBackground.UseVisualStyleBackColor = True
        '
        'cmdBrowseBackground
        '
        Me.cmdBrowseBackground.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.cmdBrowseBackground.ExtraText = Nothing
        Me.cmdBrowseBackground.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdBrowseBackground.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdBrowseBackground.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBrowseBackground.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowseBackground.ForeColor = System.Drawing.Color.White
        Me.cmdBrowseBackground.Location = New System.Drawing.Point(86, 58)
        Me.cmdBrowseBackground.Name = "cmdBrowseBackground"
        Me.cmdBrowseBackground.PaletteMode = vMixTitleDesigner.UIPaletteMode.VS2010LightBlue
        Me.cmdBrowseBackground.Size = New System.Drawing.Size(95, 26)
        Me.cmdBrowseBackground.TabIndex = 2
        Me.cmdBrowseBackground.Text = "Browse"
        Me.cmdBrowseBackground.UseVisualStyleBackColor = True
        '
        'cmdSaveAs
        '
        Me.cmdSaveAs.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.cmdSaveAs.ExtraText = Nothing
        Me.cmdSaveAs.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.cmdSaveAs.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.cmdSaveAs.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSaveAs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSaveAs.ForeColor = System.Drawing.Color.White
        Me.cmdSaveAs.Image = CType(resources.GetObject("cmdSaveAs.Image"), System.Drawing.Image)
        Me.cmdSaveAs.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSaveAs.Location = New System.Drawing.Point(267, 3)
        Me.cmdSaveAs.Name = "cmdSaveAs"
        Me.cmdSaveAs.PaletteMode = vMixTitleDesigner.UIPaletteMode.VS2010LightBlue
        Me.cmdSaveAs.Size = New System.Drawing.Size(101, 45)
        Me.cmdSaveAs.TabIndex = 5
        Me.cmdSaveAs.Text = "Save As"
        Me.cmdSaveAs.UseVisualStyleBackColor = False
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.cmdSave.ExtraText = Nothing
        Me.cmdSave.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.cmdSave.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.cmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.ForeColor = System.Drawing.Color.White
        Me.cmdSave.Image = CType(resources.GetObject("cmdSave.Image"), System.Drawing.Image)
        Me.cmdSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSave.Location = New System.Drawing.Point(176, 3)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.PaletteMode = vMixTitleDesigner.UIPaletteMode.VS2010LightBlue
        Me.cmdSave.Size = New System.Drawing.Size(88, 45)
        Me.cmdSave.TabIndex = 4
        Me.cmdSave.Text = "Save"
        Me.cmdSave.UseVisualStyleBackColor = False
        '
        'cmdNew
        '
        Me.cmdNew.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.cmdNew.ExtraText = Nothing
        Me.cmdNew.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.cmdNew.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.cmdNew.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdNew.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNew.ForeColor = System.Drawing.Color.White
        Me.cmdNew.Image = CType(resources.GetObject("cmdNew.Image"), System.Drawing.Image)
        Me.cmdNew.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdNew.Location = New System.Drawing.Point(3, 3)
        Me.cmdNew.Name = "cmdNew"
        Me.cmdNew.PaletteMode = vMixTitleDesigner.UIPaletteMode.VS2010LightBlue
        Me.cmdNew.Size = New System.Drawing.Size(81, 45)
        Me.cmdNew.TabIndex = 3
        Me.cmdNew.Text = "New"
        Me.cmdNew.UseVisualStyleBackColor = False
        '
        'cmdAddImage
        '
        Me.cmdAddImage.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAddImage.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.cmdAddImage.ExtraText = Nothing
        Me.cmdAddImage.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.cmdAddImage.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.cmdAddImage.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAddImage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddImage.ForeColor = System.Drawing.Color.White
        Me.cmdAddImage.Image = CType(resources.GetObject("cmdAddImage.Image"), System.Drawing.Image)
        Me.cmdAddImage.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAddImage.Location = New System.Drawing.Point(872, 3)
        Me.cmdAddImage.Name = "cmdAddImage"
        Me.cmdAddImage.PaletteMode = vMixTitleDesigner.UIPaletteMode.VS2010LightBlue
        Me.cmdAddImage.Size = New System.Drawing.Size(112, 45)
        Me.cmdAddImage.TabIndex = 2
        Me.cmdAddImage.Text = "Add Image"
        Me.cmdAddImage.UseVisualStyleBackColor = False
        '
        'cmdAddText
        '
        Me.cmdAddText.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAddText.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.cmdAddText.ExtraText = Nothing
        Me.cmdAddText.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.cmdAddText.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.cmdAddText.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAddText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddText.ForeColor = System.Drawing.Color.White
        Me.cmdAddText.Image = CType(resources.GetObject("cmdAddText.Image"), System.Drawing.Image)
        Me.cmdAddText.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAddText.Location = New System.Drawing.Point(762, 3)
        Me.cmdAddText.Name = "cmdAddText"
        Me.cmdAddText.PaletteMode = vMixTitleDesigner.UIPaletteMode.VS2010LightBlue
        Me.cmdAddText.Size = New System.Drawing.Size(107, 45)
        Me.cmdAddText.TabIndex = 1
        Me.cmdAddText.Text = "Add Text"
        Me.cmdAddText.UseVisualStyleBackColor = False
        '
        'cmdOpen
        '
        Me.cmdOpen.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.cmdOpen.ExtraText = Nothing
        Me.cmdOpen.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.cmdOpen.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.cmdOpen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOpen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOpen.ForeColor = System.Drawing.Color.White
        Me.cmdOpen.Image = CType(resources.GetObject("cmdOpen.Image"), System.Drawing.Image)
        Me.cmdOpen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOpen.Location = New System.Drawing.Point(87, 3)
        Me.cmdOpen.Name = "cmdOpen"
        Me.cmdOpen.PaletteMode = vMixTitleDesigner.UIPaletteMode.VS2010LightBlue
        Me.cmdOpen.Size = New System.Drawing.Size(86, 45)
        Me.cmdOpen.TabIndex = 0
        Me.cmdOpen.Text = "Open"
        Me.cmdOpen.UseVisualStyleBackColor = False
        '
        'frmDesigner
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(987, 562)
        Me.Controls.Add(Me.pContainer)
        Me.Controls.Add(Me.pProperties)
        Me.Controls.Add(Me.pTop)
        Me.Controls.Add(Me.sStatus)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDesigner"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "vMix Title Designer"
        Me.pTop.ResumeLayout(False)
        Me.pProperties.ResumeLayout(False)
        Me.pBackground.ResumeLayout(False)
        Me.pBackground.PerformLayout()
        Me.sStatus.ResumeLayout(False)
        Me.sStatus.PerformLayout()
        Me.pContainer.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pTop As System.Windows.Forms.Panel
    Friend WithEvents pProperties As System.Windows.Forms.Panel
    Friend WithEvents xHost As System.Windows.Forms.Integration.ElementHost
    Friend WithEvents cmdOpen As UIButton
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cmdAddText As UIButton
    Friend WithEvents pGrid As System.Windows.Forms.PropertyGrid
    Friend WithEvents cmdAddImage As UIButton
    Friend WithEvents imgOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents pBackground As System.Windows.Forms.Panel
    Friend WithEvents lblBackgroundImage As System.Windows.Forms.Label
    Friend WithEvents txtBackgroundImage As System.Windows.Forms.TextBox
    Friend WithEvents cmdBrowseBackground As UIButton
    Friend WithEvents cmdDeleteBackground As UIButton
    Friend WithEvents cmdNew As UIButton
    Friend WithEvents cmdSave As UIButton
    Friend WithEvents dlgSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents cboObject As System.Windows.Forms.ComboBox
    Friend WithEvents sStatus As System.Windows.Forms.StatusStrip
    Friend WithEvents statusXY As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents statusXYValue As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents statusSize As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusSizeValue As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents cmdSaveAs As UIButton
    Friend WithEvents lblZoomName As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents pContainer As vMixTitleDesigner.ScrollPanel

End Class
