Namespace calneRel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDesktopCapture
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDesktopCapture))
        Me.imgScrens = New System.Windows.Forms.ImageList(Me.components)
        Me.cmdOK = New System.Windows.Forms.Button
        Me.txtX = New System.Windows.Forms.TextBox
        Me.lblX = New System.Windows.Forms.Label
        Me.lblHeight = New System.Windows.Forms.Label
        Me.txtY = New System.Windows.Forms.TextBox
        Me.txtH = New System.Windows.Forms.TextBox
        Me.lblY = New System.Windows.Forms.Label
        Me.lblWidth = New System.Windows.Forms.Label
        Me.txtW = New System.Windows.Forms.TextBox
        Me.cboCompression = New System.Windows.Forms.ComboBox
        Me.chkCursor = New System.Windows.Forms.CheckBox
        Me.lblFPS = New System.Windows.Forms.Label
        Me.lblQuality = New System.Windows.Forms.Label
        Me.txtFPS = New System.Windows.Forms.ComboBox
        Me.pctKey = New System.Windows.Forms.PictureBox
        Me.cmdColor = New System.Windows.Forms.Button
        Me.lblColourKey = New System.Windows.Forms.Label
        Me.dlgColor = New System.Windows.Forms.ColorDialog
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.chkAudio = New System.Windows.Forms.CheckBox
        Me.lblWindow = New System.Windows.Forms.Label
        Me.cboWindow = New System.Windows.Forms.ComboBox
        Me.lblDisplay = New System.Windows.Forms.Label
        Me.cboDisplay = New System.Windows.Forms.ComboBox
        Me.pDisplay = New System.Windows.Forms.Panel
        Me.cmdSelect = New System.Windows.Forms.Button
        Me.pPosition = New System.Windows.Forms.Panel
        Me.chkHiddenWindow = New System.Windows.Forms.CheckBox
        CType(Me.pctKey, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pDisplay.SuspendLayout()
        Me.pPosition.SuspendLayout()
        Me.SuspendLayout()
        '
        'imgScrens
        '
        Me.imgScrens.ImageStream = CType(resources.GetObject("imgScrens.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgScrens.TransparentColor = System.Drawing.Color.Transparent
        Me.imgScrens.Images.SetKeyName(0, "screen1.png")
        Me.imgScrens.Images.SetKeyName(1, "screen2.png")
        Me.imgScrens.Images.SetKeyName(2, "screen3.png")
        Me.imgScrens.Images.SetKeyName(3, "screen4.png")
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(350, 285)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(92, 38)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'txtX
        '
        Me.txtX.Location = New System.Drawing.Point(26, 7)
        Me.txtX.Name = "txtX"
        Me.txtX.Size = New System.Drawing.Size(57, 20)
        Me.txtX.TabIndex = 38
        Me.txtX.Text = "0"
        '
        'lblX
        '
        Me.lblX.AutoSize = True
        Me.lblX.Location = New System.Drawing.Point(6, 10)
        Me.lblX.Name = "lblX"
        Me.lblX.Size = New System.Drawing.Size(14, 13)
        Me.lblX.TabIndex = 42
        Me.lblX.Text = "X"
        '
        'lblHeight
        '
        Me.lblHeight.AutoSize = True
        Me.lblHeight.Location = New System.Drawing.Point(259, 10)
        Me.lblHeight.Name = "lblHeight"
        Me.lblHeight.Size = New System.Drawing.Size(15, 13)
        Me.lblHeight.TabIndex = 45
        Me.lblHeight.Text = "H"
        '
        'txtY
        '
        Me.txtY.Location = New System.Drawing.Point(110, 7)
        Me.txtY.Name = "txtY"
        Me.txtY.Size = New System.Drawing.Size(57, 20)
        Me.txtY.TabIndex = 39
        Me.txtY.Text = "0"
        '
        'txtH
        '
        Me.txtH.Location = New System.Drawing.Point(279, 7)
        Me.txtH.Name = "txtH"
        Me.txtH.Size = New System.Drawing.Size(57, 20)
        Me.txtH.TabIndex = 41
        Me.txtH.Text = "600"
        '
        'lblY
        '
        Me.lblY.AutoSize = True
        Me.lblY.Location = New System.Drawing.Point(90, 10)
        Me.lblY.Name = "lblY"
        Me.lblY.Size = New System.Drawing.Size(14, 13)
        Me.lblY.TabIndex = 43
        Me.lblY.Text = "Y"
        '
        'lblWidth
        '
        Me.lblWidth.AutoSize = True
        Me.lblWidth.Location = New System.Drawing.Point(173, 10)
        Me.lblWidth.Name = "lblWidth"
        Me.lblWidth.Size = New System.Drawing.Size(18, 13)
        Me.lblWidth.TabIndex = 44
        Me.lblWidth.Text = "W"
        '
        'txtW
        '
        Me.txtW.Location = New System.Drawing.Point(193, 7)
        Me.txtW.Name = "txtW"
        Me.txtW.Size = New System.Drawing.Size(57, 20)
        Me.txtW.TabIndex = 40
        Me.txtW.Text = "800"
        '
        'cboCompression
        '
        Me.cboCompression.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCompression.FormattingEnabled = True
        Me.cboCompression.Location = New System.Drawing.Point(161, 114)
        Me.cboCompression.Name = "cboCompression"
        Me.cboCompression.Size = New System.Drawing.Size(161, 21)
        Me.cboCompression.TabIndex = 51
        '
        'chkCursor
        '
        Me.chkCursor.AutoSize = True
        Me.chkCursor.Checked = True
        Me.chkCursor.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCursor.Location = New System.Drawing.Point(161, 214)
        Me.chkCursor.Name = "chkCursor"
        Me.chkCursor.Size = New System.Drawing.Size(86, 17)
        Me.chkCursor.TabIndex = 50
        Me.chkCursor.Text = "Show Cursor"
        Me.chkCursor.UseVisualStyleBackColor = True
        '
        'lblFPS
        '
        Me.lblFPS.Location = New System.Drawing.Point(12, 148)
        Me.lblFPS.Name = "lblFPS"
        Me.lblFPS.Size = New System.Drawing.Size(143, 13)
        Me.lblFPS.TabIndex = 49
        Me.lblFPS.Text = "Frames Per Second:"
        Me.lblFPS.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblQuality
        '
        Me.lblQuality.Location = New System.Drawing.Point(12, 117)
        Me.lblQuality.Name = "lblQuality"
        Me.lblQuality.Size = New System.Drawing.Size(143, 13)
        Me.lblQuality.TabIndex = 52
        Me.lblQuality.Text = "Quality:"
        Me.lblQuality.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFPS
        '
        Me.txtFPS.FormattingEnabled = True
        Me.txtFPS.Items.AddRange(New Object() {"5", "15", "25", "30"})
        Me.txtFPS.Location = New System.Drawing.Point(161, 145)
        Me.txtFPS.Name = "txtFPS"
        Me.txtFPS.Size = New System.Drawing.Size(161, 21)
        Me.txtFPS.TabIndex = 54
        '
        'pctKey
        '
        Me.pctKey.BackColor = System.Drawing.Color.Lime
        Me.pctKey.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pctKey.Location = New System.Drawing.Point(162, 174)
        Me.pctKey.Name = "pctKey"
        Me.pctKey.Size = New System.Drawing.Size(36, 23)
        Me.pctKey.TabIndex = 57
        Me.pctKey.TabStop = False
        '
        'cmdColor
        '
        Me.cmdColor.Location = New System.Drawing.Point(204, 172)
        Me.cmdColor.Name = "cmdColor"
        Me.cmdColor.Size = New System.Drawing.Size(118, 25)
        Me.cmdColor.TabIndex = 55
        Me.cmdColor.Text = "Select"
        Me.cmdColor.UseVisualStyleBackColor = True
        '
        'lblColourKey
        '
        Me.lblColourKey.Location = New System.Drawing.Point(18, 177)
        Me.lblColourKey.Name = "lblColourKey"
        Me.lblColourKey.Size = New System.Drawing.Size(137, 13)
        Me.lblColourKey.TabIndex = 56
        Me.lblColourKey.Text = "Colour Key:"
        Me.lblColourKey.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(448, 285)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(120, 38)
        Me.cmdCancel.TabIndex = 58
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'chkAudio
        '
        Me.chkAudio.AutoSize = True
        Me.chkAudio.Location = New System.Drawing.Point(161, 237)
        Me.chkAudio.Name = "chkAudio"
        Me.chkAudio.Size = New System.Drawing.Size(53, 17)
        Me.chkAudio.TabIndex = 59
        Me.chkAudio.Text = "Audio"
        Me.chkAudio.UseVisualStyleBackColor = True
        '
        'lblWindow
        '
        Me.lblWindow.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWindow.Location = New System.Drawing.Point(12, 15)
        Me.lblWindow.Name = "lblWindow"
        Me.lblWindow.Size = New System.Drawing.Size(143, 13)
        Me.lblWindow.TabIndex = 61
        Me.lblWindow.Text = "Window:"
        Me.lblWindow.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboWindow
        '
        Me.cboWindow.DisplayMember = "Title"
        Me.cboWindow.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWindow.FormattingEnabled = True
        Me.cboWindow.Location = New System.Drawing.Point(161, 12)
        Me.cboWindow.Name = "cboWindow"
        Me.cboWindow.Size = New System.Drawing.Size(407, 21)
        Me.cboWindow.TabIndex = 60
        '
        'lblDisplay
        '
        Me.lblDisplay.Location = New System.Drawing.Point(3, 6)
        Me.lblDisplay.Name = "lblDisplay"
        Me.lblDisplay.Size = New System.Drawing.Size(132, 13)
        Me.lblDisplay.TabIndex = 63
        Me.lblDisplay.Text = "Display:"
        Me.lblDisplay.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboDisplay
        '
        Me.cboDisplay.DisplayMember = "Title"
        Me.cboDisplay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDisplay.FormattingEnabled = True
        Me.cboDisplay.Location = New System.Drawing.Point(141, 3)
        Me.cboDisplay.Name = "cboDisplay"
        Me.cboDisplay.Size = New System.Drawing.Size(161, 21)
        Me.cboDisplay.TabIndex = 62
        '
        'pDisplay
        '
        Me.pDisplay.Controls.Add(Me.cmdSelect)
        Me.pDisplay.Controls.Add(Me.pPosition)
        Me.pDisplay.Controls.Add(Me.cboDisplay)
        Me.pDisplay.Controls.Add(Me.lblDisplay)
        Me.pDisplay.Location = New System.Drawing.Point(21, 39)
        Me.pDisplay.Name = "pDisplay"
        Me.pDisplay.Size = New System.Drawing.Size(547, 69)
        Me.pDisplay.TabIndex = 64
        '
        'cmdSelect
        '
        Me.cmdSelect.Image = My.Resources.Resources.screenShot
        Me.cmdSelect.Location = New System.Drawing.Point(506, 28)
        Me.cmdSelect.Name = "cmdSelect"
        Me.cmdSelect.Size = New System.Drawing.Size(32, 32)
        Me.cmdSelect.TabIndex = 66
        Me.cmdSelect.UseVisualStyleBackColor = True
        '
        'pPosition
        '
        Me.pPosition.Controls.Add(Me.txtH)
        Me.pPosition.Controls.Add(Me.txtX)
        Me.pPosition.Controls.Add(Me.txtW)
        Me.pPosition.Controls.Add(Me.lblX)
        Me.pPosition.Controls.Add(Me.lblWidth)
        Me.pPosition.Controls.Add(Me.lblHeight)
        Me.pPosition.Controls.Add(Me.lblY)
        Me.pPosition.Controls.Add(Me.txtY)
        Me.pPosition.Location = New System.Drawing.Point(140, 28)
        Me.pPosition.Name = "pPosition"
        Me.pPosition.Size = New System.Drawing.Size(360, 34)
        Me.pPosition.TabIndex = 65
        '
        'chkHiddenWindow
        '
        Me.chkHiddenWindow.AutoSize = True
        Me.chkHiddenWindow.Location = New System.Drawing.Point(161, 260)
        Me.chkHiddenWindow.Name = "chkHiddenWindow"
        Me.chkHiddenWindow.Size = New System.Drawing.Size(142, 17)
        Me.chkHiddenWindow.TabIndex = 65
        Me.chkHiddenWindow.Text = "Capture Hidden Window"
        Me.chkHiddenWindow.UseVisualStyleBackColor = True
        '
        'frmDesktopCapture
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(580, 335)
        Me.Controls.Add(Me.chkHiddenWindow)
        Me.Controls.Add(Me.pDisplay)
        Me.Controls.Add(Me.lblWindow)
        Me.Controls.Add(Me.cboWindow)
        Me.Controls.Add(Me.chkAudio)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.pctKey)
        Me.Controls.Add(Me.cmdColor)
        Me.Controls.Add(Me.lblColourKey)
        Me.Controls.Add(Me.txtFPS)
        Me.Controls.Add(Me.lblQuality)
        Me.Controls.Add(Me.cboCompression)
        Me.Controls.Add(Me.chkCursor)
        Me.Controls.Add(Me.lblFPS)
        Me.Controls.Add(Me.cmdOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDesktopCapture"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Desktop Capture"
        CType(Me.pctKey, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pDisplay.ResumeLayout(False)
        Me.pPosition.ResumeLayout(False)
        Me.pPosition.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents imgScrens As System.Windows.Forms.ImageList
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents txtX As System.Windows.Forms.TextBox
    Friend WithEvents lblX As System.Windows.Forms.Label
    Friend WithEvents lblHeight As System.Windows.Forms.Label
    Friend WithEvents txtY As System.Windows.Forms.TextBox
    Friend WithEvents txtH As System.Windows.Forms.TextBox
    Friend WithEvents lblY As System.Windows.Forms.Label
    Friend WithEvents lblWidth As System.Windows.Forms.Label
    Friend WithEvents txtW As System.Windows.Forms.TextBox
    Friend WithEvents cboCompression As System.Windows.Forms.ComboBox
    Friend WithEvents chkCursor As System.Windows.Forms.CheckBox
    Friend WithEvents lblFPS As System.Windows.Forms.Label
    Friend WithEvents lblQuality As System.Windows.Forms.Label
    Friend WithEvents txtFPS As System.Windows.Forms.ComboBox
    Friend WithEvents pctKey As System.Windows.Forms.PictureBox
    Friend WithEvents cmdColor As System.Windows.Forms.Button
    Friend WithEvents lblColourKey As System.Windows.Forms.Label
    Friend WithEvents dlgColor As System.Windows.Forms.ColorDialog
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents chkAudio As System.Windows.Forms.CheckBox
    Friend WithEvents lblWindow As System.Windows.Forms.Label
    Friend WithEvents cboWindow As System.Windows.Forms.ComboBox
    Friend WithEvents lblDisplay As System.Windows.Forms.Label
    Friend WithEvents cboDisplay As System.Windows.Forms.ComboBox
    Friend WithEvents pDisplay As System.Windows.Forms.Panel
    Friend WithEvents pPosition As System.Windows.Forms.Panel
    Friend WithEvents cmdSelect As System.Windows.Forms.Button
    Friend WithEvents chkHiddenWindow As System.Windows.Forms.CheckBox
End Class
End Namespace
