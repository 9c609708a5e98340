Namespace calneRel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmYouTubeSettings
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
        Me.BottomPanel = New System.Windows.Forms.Panel()
        Me.OkButton = New calneRel.StyledButton()
        Me.CancelButton = New calneRel.StyledButton()
        Me.lblUsername = New System.Windows.Forms.Label()
        Me.AutomaticRadio = New System.Windows.Forms.RadioButton()
        Me.EventRadio = New System.Windows.Forms.RadioButton()
        Me.EventsComboBox = New System.Windows.Forms.ComboBox()
        Me.UsernameLabel = New System.Windows.Forms.LinkLabel()
        Me.EventPanel = New System.Windows.Forms.Panel()
        Me.RefreshEventsButton = New calneRel.StyledButton()
        Me.AutomaticPanel = New System.Windows.Forms.Panel()
        Me.PrivacyComboBox = New System.Windows.Forms.ComboBox()
        Me.PrivacyLabel = New System.Windows.Forms.Label()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.TitleTextBox = New System.Windows.Forms.TextBox()
        Me.SettingsPanel = New System.Windows.Forms.Panel()
        Me.LoginButton = New calneRel.StyledButton()
        Me.BottomPanel.SuspendLayout()
        Me.EventPanel.SuspendLayout()
        Me.AutomaticPanel.SuspendLayout()
        Me.SettingsPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'BottomPanel
        '
        Me.BottomPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.BottomPanel.Controls.Add(Me.OkButton)
        Me.BottomPanel.Controls.Add(Me.CancelButton)
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomPanel.Location = New System.Drawing.Point(0, 305)
        Me.BottomPanel.Name = "pBottom"
        Me.BottomPanel.Size = New System.Drawing.Size(476, 64)
        Me.BottomPanel.TabIndex = 25
        '
        'OkButton
        '
        Me.OkButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.OkButton.Cursor = Nothing
        Me.OkButton.FlatAppearance.BorderSize = 0
        Me.OkButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.OkButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.OkButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OkButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OkButton.ForeColor = System.Drawing.Color.White
        Me.OkButton.Location = New System.Drawing.Point(246, 12)
        Me.OkButton.Name = "cmdOK"
        Me.OkButton.CornerRadius = 0
        Me.OkButton.Size = New System.Drawing.Size(91, 38)
        Me.OkButton.TabIndex = 8
        Me.OkButton.Text = "OK"
        Me.OkButton.UseVisualStyleBackColor = False
        '
        'CancelButton
        '
        Me.CancelButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.CancelButton.Cursor = Nothing
        Me.CancelButton.FlatAppearance.BorderSize = 0
        Me.CancelButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.CancelButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.CancelButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CancelButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CancelButton.ForeColor = System.Drawing.Color.White
        Me.CancelButton.Location = New System.Drawing.Point(343, 12)
        Me.CancelButton.Name = "cmdCancel"
        Me.CancelButton.CornerRadius = 0
        Me.CancelButton.Size = New System.Drawing.Size(131, 38)
        Me.CancelButton.TabIndex = 9
        Me.CancelButton.Text = "Cancel"
        Me.CancelButton.UseVisualStyleBackColor = False
        '
        'lblUsername
        '
        Me.lblUsername.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUsername.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUsername.ForeColor = System.Drawing.Color.White
        Me.lblUsername.Location = New System.Drawing.Point(12, 9)
        Me.lblUsername.Name = "lblUsername"
        Me.lblUsername.Size = New System.Drawing.Size(355, 38)
        Me.lblUsername.TabIndex = 27
        Me.lblUsername.Text = "Test"
        Me.lblUsername.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'AutomaticRadio
        '
        Me.AutomaticRadio.AutoSize = True
        Me.AutomaticRadio.Checked = True
        Me.AutomaticRadio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AutomaticRadio.ForeColor = System.Drawing.Color.White
        Me.AutomaticRadio.Location = New System.Drawing.Point(6, 3)
        Me.AutomaticRadio.Name = "rAutomatic"
        Me.AutomaticRadio.Size = New System.Drawing.Size(184, 17)
        Me.AutomaticRadio.TabIndex = 28
        Me.AutomaticRadio.TabStop = True
        Me.AutomaticRadio.Text = "Create Stream Automatically"
        Me.AutomaticRadio.UseVisualStyleBackColor = True
        '
        'EventRadio
        '
        Me.EventRadio.AutoSize = True
        Me.EventRadio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EventRadio.ForeColor = System.Drawing.Color.White
        Me.EventRadio.Location = New System.Drawing.Point(6, 111)
        Me.EventRadio.Name = "rEvent"
        Me.EventRadio.Size = New System.Drawing.Size(116, 17)
        Me.EventRadio.TabIndex = 29
        Me.EventRadio.Text = "Stream to Event"
        Me.EventRadio.UseVisualStyleBackColor = True
        '
        'EventsComboBox
        '
        Me.EventsComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.EventsComboBox.FormattingEnabled = True
        Me.EventsComboBox.Location = New System.Drawing.Point(3, 14)
        Me.EventsComboBox.Name = "cboEvents"
        Me.EventsComboBox.Size = New System.Drawing.Size(328, 21)
        Me.EventsComboBox.TabIndex = 30
        '
        'UsernameLabel
        '
        Me.UsernameLabel.AutoSize = True
        Me.UsernameLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsernameLabel.ForeColor = System.Drawing.Color.White
        Me.UsernameLabel.LinkColor = System.Drawing.Color.White
        Me.UsernameLabel.Location = New System.Drawing.Point(3, 53)
        Me.UsernameLabel.Name = "lnkYouTube"
        Me.UsernameLabel.Size = New System.Drawing.Size(339, 13)
        Me.UsernameLabel.TabIndex = 32
        Me.UsernameLabel.TabStop = True
        Me.UsernameLabel.Text = "Click here to create a new event on the YouTube web site"
        '
        'EventPanel
        '
        Me.EventPanel.Controls.Add(Me.EventsComboBox)
        Me.EventPanel.Controls.Add(Me.UsernameLabel)
        Me.EventPanel.Controls.Add(Me.RefreshEventsButton)
        Me.EventPanel.Enabled = False
        Me.EventPanel.Location = New System.Drawing.Point(23, 134)
        Me.EventPanel.Name = "pEvent"
        Me.EventPanel.Size = New System.Drawing.Size(438, 97)
        Me.EventPanel.TabIndex = 33
        '
        'RefreshEventsButton
        '
        Me.RefreshEventsButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.RefreshEventsButton.Cursor = Nothing
        Me.RefreshEventsButton.FlatAppearance.BorderSize = 0
        Me.RefreshEventsButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.RefreshEventsButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.RefreshEventsButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RefreshEventsButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RefreshEventsButton.ForeColor = System.Drawing.Color.White
        Me.RefreshEventsButton.Location = New System.Drawing.Point(338, 6)
        Me.RefreshEventsButton.Name = "cmdRefreshEvents"
        Me.RefreshEventsButton.CornerRadius = 0
        Me.RefreshEventsButton.Size = New System.Drawing.Size(96, 34)
        Me.RefreshEventsButton.TabIndex = 31
        Me.RefreshEventsButton.Text = "Refresh List"
        Me.RefreshEventsButton.UseVisualStyleBackColor = False
        '
        'AutomaticPanel
        '
        Me.AutomaticPanel.Controls.Add(Me.PrivacyComboBox)
        Me.AutomaticPanel.Controls.Add(Me.PrivacyLabel)
        Me.AutomaticPanel.Controls.Add(Me.TitleLabel)
        Me.AutomaticPanel.Controls.Add(Me.TitleTextBox)
        Me.AutomaticPanel.Location = New System.Drawing.Point(23, 26)
        Me.AutomaticPanel.Name = "pAutomatic"
        Me.AutomaticPanel.Size = New System.Drawing.Size(434, 79)
        Me.AutomaticPanel.TabIndex = 34
        '
        'PrivacyComboBox
        '
        Me.PrivacyComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PrivacyComboBox.FormattingEnabled = True
        Me.PrivacyComboBox.Location = New System.Drawing.Point(82, 45)
        Me.PrivacyComboBox.Name = "cboPrivacy"
        Me.PrivacyComboBox.Size = New System.Drawing.Size(328, 21)
        Me.PrivacyComboBox.TabIndex = 31
        '
        'PrivacyLabel
        '
        Me.PrivacyLabel.ForeColor = System.Drawing.Color.White
        Me.PrivacyLabel.Location = New System.Drawing.Point(3, 47)
        Me.PrivacyLabel.Name = "lblPrivacy"
        Me.PrivacyLabel.Size = New System.Drawing.Size(73, 19)
        Me.PrivacyLabel.TabIndex = 2
        Me.PrivacyLabel.Text = "Privacy"
        Me.PrivacyLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TitleLabel
        '
        Me.TitleLabel.ForeColor = System.Drawing.Color.White
        Me.TitleLabel.Location = New System.Drawing.Point(3, 13)
        Me.TitleLabel.Name = "lblTitle"
        Me.TitleLabel.Size = New System.Drawing.Size(73, 19)
        Me.TitleLabel.TabIndex = 1
        Me.TitleLabel.Text = "Title"
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TitleTextBox
        '
        Me.TitleTextBox.Location = New System.Drawing.Point(82, 13)
        Me.TitleTextBox.Name = "txtTitle"
        Me.TitleTextBox.Size = New System.Drawing.Size(328, 20)
        Me.TitleTextBox.TabIndex = 0
        '
        'SettingsPanel
        '
        Me.SettingsPanel.Controls.Add(Me.AutomaticRadio)
        Me.SettingsPanel.Controls.Add(Me.AutomaticPanel)
        Me.SettingsPanel.Controls.Add(Me.EventRadio)
        Me.SettingsPanel.Controls.Add(Me.EventPanel)
        Me.SettingsPanel.Enabled = False
        Me.SettingsPanel.Location = New System.Drawing.Point(12, 53)
        Me.SettingsPanel.Name = "pSettings"
        Me.SettingsPanel.Size = New System.Drawing.Size(460, 237)
        Me.SettingsPanel.TabIndex = 35
        '
        'LoginButton
        '
        Me.LoginButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.LoginButton.Cursor = Nothing
        Me.LoginButton.FlatAppearance.BorderSize = 0
        Me.LoginButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.LoginButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.LoginButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.LoginButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LoginButton.ForeColor = System.Drawing.Color.White
        Me.LoginButton.Location = New System.Drawing.Point(373, 9)
        Me.LoginButton.Name = "cmdLogin"
        Me.LoginButton.CornerRadius = 0
        Me.LoginButton.Size = New System.Drawing.Size(91, 38)
        Me.LoginButton.TabIndex = 26
        Me.LoginButton.Text = "Login"
        Me.LoginButton.UseVisualStyleBackColor = False
        '
        'frmYouTubeSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(476, 369)
        Me.Controls.Add(Me.SettingsPanel)
        Me.Controls.Add(Me.lblUsername)
        Me.Controls.Add(Me.LoginButton)
        Me.Controls.Add(Me.BottomPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmYouTubeSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "YouTube Settings"
        Me.BottomPanel.ResumeLayout(False)
        Me.EventPanel.ResumeLayout(False)
        Me.EventPanel.PerformLayout()
        Me.AutomaticPanel.ResumeLayout(False)
        Me.AutomaticPanel.PerformLayout()
        Me.SettingsPanel.ResumeLayout(False)
        Me.SettingsPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BottomPanel As System.Windows.Forms.Panel
    Friend WithEvents OkButton As calneRel.StyledButton
    Friend Shadows WithEvents CancelButton As calneRel.StyledButton
    Friend WithEvents LoginButton As calneRel.StyledButton
    Friend WithEvents lblUsername As System.Windows.Forms.Label
    Friend WithEvents AutomaticRadio As System.Windows.Forms.RadioButton
    Friend WithEvents EventRadio As System.Windows.Forms.RadioButton
    Friend WithEvents EventsComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents RefreshEventsButton As calneRel.StyledButton
    Friend WithEvents UsernameLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents EventPanel As System.Windows.Forms.Panel
    Friend WithEvents AutomaticPanel As System.Windows.Forms.Panel
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents TitleTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PrivacyComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents PrivacyLabel As System.Windows.Forms.Label
    Friend WithEvents SettingsPanel As System.Windows.Forms.Panel
End Class
End Namespace
