<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PlaylistItemDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PlaylistItemDialog))
        Me.DurationLabel = New System.Windows.Forms.Label()
        Me.DurationPicker = New System.Windows.Forms.DateTimePicker()
        Me.ButtonLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.CancelBtn = New System.Windows.Forms.Button()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.TransitionLabel = New System.Windows.Forms.Label()
        Me.TransitionComboBox = New System.Windows.Forms.ComboBox()
        Me.TransitionDurationLabel = New System.Windows.Forms.Label()
        Me.TransitionDurationTextBox = New System.Windows.Forms.TextBox()
        Me.PositionPicker = New System.Windows.Forms.DateTimePicker()
        Me.StartingPositionLabel = New System.Windows.Forms.Label()
        Me.VideoComboBox = New System.Windows.Forms.ComboBox()
        Me.VideoLabel = New System.Windows.Forms.Label()
        Me.DisplayTypeComboBox = New System.Windows.Forms.ComboBox()
        Me.DisplayTypeLabel = New System.Windows.Forms.Label()
        Me.StartingPositionCheckBox = New System.Windows.Forms.CheckBox()
        Me.ButtonLayoutPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblDuration
        '
        Me.DurationLabel.Location = New System.Drawing.Point(45, 41)
        Me.DurationLabel.Name = "lblDuration"
        Me.DurationLabel.Size = New System.Drawing.Size(170, 13)
        Me.DurationLabel.TabIndex = 0
        Me.DurationLabel.Text = "Duration:"
        Me.DurationLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dDuration
        '
        Me.DurationPicker.CustomFormat = "HH:mm:ss"
        Me.DurationPicker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DurationPicker.Location = New System.Drawing.Point(221, 38)
        Me.DurationPicker.Name = "dDuration"
        Me.DurationPicker.ShowUpDown = True
        Me.DurationPicker.Size = New System.Drawing.Size(200, 20)
        Me.DurationPicker.TabIndex = 2
        Me.DurationPicker.Value = New Date(2011, 1, 12, 0, 0, 0, 0)
        '
        'TableLayoutPanel1
        '
        Me.ButtonLayoutPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonLayoutPanel.ColumnCount = 2
        Me.ButtonLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.19608!))
        Me.ButtonLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 59.80392!))
        Me.ButtonLayoutPanel.Controls.Add(Me.CancelBtn, 1, 0)
        Me.ButtonLayoutPanel.Controls.Add(Me.OkButton, 0, 0)
        Me.ButtonLayoutPanel.Location = New System.Drawing.Point(210, 182)
        Me.ButtonLayoutPanel.Name = "TableLayoutPanel1"
        Me.ButtonLayoutPanel.RowCount = 1
        Me.ButtonLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ButtonLayoutPanel.Size = New System.Drawing.Size(211, 39)
        Me.ButtonLayoutPanel.TabIndex = 2
        '
        'Cancel_Button
        '
        Me.CancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelBtn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CancelBtn.Location = New System.Drawing.Point(87, 3)
        Me.CancelBtn.Name = "Cancel_Button"
        Me.CancelBtn.Size = New System.Drawing.Size(121, 33)
        Me.CancelBtn.TabIndex = 8
        Me.CancelBtn.Text = "Cancel"
        '
        'OK_Button
        '
        Me.OkButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OkButton.Location = New System.Drawing.Point(3, 3)
        Me.OkButton.Name = "OK_Button"
        Me.OkButton.Size = New System.Drawing.Size(78, 33)
        Me.OkButton.TabIndex = 7
        Me.OkButton.Text = "OK"
        '
        'lblTransition
        '
        Me.TransitionLabel.Location = New System.Drawing.Point(45, 96)
        Me.TransitionLabel.Name = "lblTransition"
        Me.TransitionLabel.Size = New System.Drawing.Size(170, 13)
        Me.TransitionLabel.TabIndex = 3
        Me.TransitionLabel.Text = "Transition:"
        Me.TransitionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboTransition
        '
        Me.TransitionComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TransitionComboBox.FormattingEnabled = True
        Me.TransitionComboBox.Location = New System.Drawing.Point(221, 91)
        Me.TransitionComboBox.Name = "cboTransition"
        Me.TransitionComboBox.Size = New System.Drawing.Size(200, 21)
        Me.TransitionComboBox.TabIndex = 4
        '
        'lblTransitionDuration
        '
        Me.TransitionDurationLabel.Location = New System.Drawing.Point(39, 125)
        Me.TransitionDurationLabel.Name = "lblTransitionDuration"
        Me.TransitionDurationLabel.Size = New System.Drawing.Size(176, 13)
        Me.TransitionDurationLabel.TabIndex = 5
        Me.TransitionDurationLabel.Text = "Transition Duration (in Milliseconds):"
        Me.TransitionDurationLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTransitionDuration
        '
        Me.TransitionDurationTextBox.Location = New System.Drawing.Point(221, 122)
        Me.TransitionDurationTextBox.Name = "txtTransitionDuration"
        Me.TransitionDurationTextBox.Size = New System.Drawing.Size(200, 20)
        Me.TransitionDurationTextBox.TabIndex = 5
        Me.TransitionDurationTextBox.Text = "500"
        '
        'dPosition
        '
        Me.PositionPicker.CustomFormat = "HH:mm:ss"
        Me.PositionPicker.Enabled = False
        Me.PositionPicker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.PositionPicker.Location = New System.Drawing.Point(246, 12)
        Me.PositionPicker.Name = "dPosition"
        Me.PositionPicker.ShowUpDown = True
        Me.PositionPicker.Size = New System.Drawing.Size(175, 20)
        Me.PositionPicker.TabIndex = 1
        Me.PositionPicker.Value = New Date(2011, 1, 12, 0, 0, 0, 0)
        '
        'lblStartingPosition
        '
        Me.StartingPositionLabel.Location = New System.Drawing.Point(42, 15)
        Me.StartingPositionLabel.Name = "lblStartingPosition"
        Me.StartingPositionLabel.Size = New System.Drawing.Size(173, 13)
        Me.StartingPositionLabel.TabIndex = 7
        Me.StartingPositionLabel.Text = "Starting Position:"
        Me.StartingPositionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboVideo
        '
        Me.VideoComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.VideoComboBox.FormattingEnabled = True
        Me.VideoComboBox.Location = New System.Drawing.Point(221, 64)
        Me.VideoComboBox.Name = "cboVideo"
        Me.VideoComboBox.Size = New System.Drawing.Size(200, 21)
        Me.VideoComboBox.TabIndex = 3
        Me.VideoComboBox.Visible = False
        '
        'lblVideo
        '
        Me.VideoLabel.Location = New System.Drawing.Point(12, 69)
        Me.VideoLabel.Name = "lblVideo"
        Me.VideoLabel.Size = New System.Drawing.Size(203, 13)
        Me.VideoLabel.TabIndex = 9
        Me.VideoLabel.Text = "Video:"
        Me.VideoLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.VideoLabel.Visible = False
        '
        'cboDisplayType
        '
        Me.DisplayTypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DisplayTypeComboBox.FormattingEnabled = True
        Me.DisplayTypeComboBox.Location = New System.Drawing.Point(221, 148)
        Me.DisplayTypeComboBox.Name = "cboDisplayType"
        Me.DisplayTypeComboBox.Size = New System.Drawing.Size(200, 21)
        Me.DisplayTypeComboBox.TabIndex = 10
        '
        'lblDisplayType
        '
        Me.DisplayTypeLabel.Location = New System.Drawing.Point(12, 153)
        Me.DisplayTypeLabel.Name = "lblDisplayType"
        Me.DisplayTypeLabel.Size = New System.Drawing.Size(203, 13)
        Me.DisplayTypeLabel.TabIndex = 11
        Me.DisplayTypeLabel.Text = "Display Type:"
        Me.DisplayTypeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkStartingPosition
        '
        Me.StartingPositionCheckBox.AutoSize = True
        Me.StartingPositionCheckBox.Location = New System.Drawing.Point(225, 14)
        Me.StartingPositionCheckBox.Name = "chkStartingPosition"
        Me.StartingPositionCheckBox.Size = New System.Drawing.Size(15, 14)
        Me.StartingPositionCheckBox.TabIndex = 12
        Me.StartingPositionCheckBox.UseVisualStyleBackColor = True
        '
        'frmPlayListItem
        '
        Me.AcceptButton = Me.OkButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.CancelBtn
        Me.ClientSize = New System.Drawing.Size(433, 233)
        Me.Controls.Add(Me.StartingPositionCheckBox)
        Me.Controls.Add(Me.DisplayTypeComboBox)
        Me.Controls.Add(Me.DisplayTypeLabel)
        Me.Controls.Add(Me.VideoComboBox)
        Me.Controls.Add(Me.VideoLabel)
        Me.Controls.Add(Me.PositionPicker)
        Me.Controls.Add(Me.StartingPositionLabel)
        Me.Controls.Add(Me.TransitionDurationTextBox)
        Me.Controls.Add(Me.TransitionDurationLabel)
        Me.Controls.Add(Me.TransitionComboBox)
        Me.Controls.Add(Me.TransitionLabel)
        Me.Controls.Add(Me.ButtonLayoutPanel)
        Me.Controls.Add(Me.DurationPicker)
        Me.Controls.Add(Me.DurationLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPlayListItem"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PlayList"
        Me.ButtonLayoutPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DurationLabel As System.Windows.Forms.Label
    Friend WithEvents DurationPicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents ButtonLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents CancelBtn As System.Windows.Forms.Button
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents TransitionLabel As System.Windows.Forms.Label
    Friend WithEvents TransitionComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents TransitionDurationLabel As System.Windows.Forms.Label
    Friend WithEvents TransitionDurationTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PositionPicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents StartingPositionLabel As System.Windows.Forms.Label
    Friend WithEvents VideoComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents VideoLabel As System.Windows.Forms.Label
    Friend WithEvents DisplayTypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents DisplayTypeLabel As System.Windows.Forms.Label
    Friend WithEvents StartingPositionCheckBox As System.Windows.Forms.CheckBox

End Class
