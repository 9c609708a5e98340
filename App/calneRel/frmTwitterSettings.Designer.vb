Namespace calneRel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTwitterSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTwitterSettings))
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.TitleTextBox = New System.Windows.Forms.TextBox
        Me.AccountTextBox = New System.Windows.Forms.TextBox
        Me.AccountLabel = New System.Windows.Forms.Label
        Me.BottomPanel = New System.Windows.Forms.Panel
        Me.OkButton = New calneRel.StyledButton
        Me.CancelButton = New calneRel.StyledButton
        Me.LoginButton = New calneRel.StyledButton
        Me.ExistingPanel = New System.Windows.Forms.Panel
        Me.EndStreamButton = New calneRel.StyledButton
        Me.ExistingLabel = New System.Windows.Forms.Label
        Me.ContainerPanel = New System.Windows.Forms.Panel
        Me.BottomPanel.SuspendLayout()
        Me.ExistingPanel.SuspendLayout()
        Me.ContainerPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'TitleLabel
        '
        Me.TitleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.ForeColor = System.Drawing.Color.White
        Me.TitleLabel.Location = New System.Drawing.Point(22, 89)
        Me.TitleLabel.Name = "lblTitle"
        Me.TitleLabel.Size = New System.Drawing.Size(99, 23)
        Me.TitleLabel.TabIndex = 3
        Me.TitleLabel.Text = "Stream Title"
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TitleTextBox
        '
        Me.TitleTextBox.Location = New System.Drawing.Point(127, 91)
        Me.TitleTextBox.Name = "txtTitle"
        Me.TitleTextBox.Size = New System.Drawing.Size(356, 20)
        Me.TitleTextBox.TabIndex = 4
        '
        'AccountTextBox
        '
        Me.AccountTextBox.Location = New System.Drawing.Point(127, 12)
        Me.AccountTextBox.Name = "txtAccount"
        Me.AccountTextBox.ReadOnly = True
        Me.AccountTextBox.Size = New System.Drawing.Size(356, 20)
        Me.AccountTextBox.TabIndex = 6
        '
        'AccountLabel
        '
        Me.AccountLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AccountLabel.ForeColor = System.Drawing.Color.White
        Me.AccountLabel.Location = New System.Drawing.Point(25, 10)
        Me.AccountLabel.Name = "lblAccount"
        Me.AccountLabel.Size = New System.Drawing.Size(96, 23)
        Me.AccountLabel.TabIndex = 5
        Me.AccountLabel.Text = "Account"
        Me.AccountLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BottomPanel
        '
        Me.BottomPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.BottomPanel.Controls.Add(Me.OkButton)
        Me.BottomPanel.Controls.Add(Me.CancelButton)
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomPanel.Location = New System.Drawing.Point(0, 229)
        Me.BottomPanel.Name = "pBottom"
        Me.BottomPanel.Size = New System.Drawing.Size(489, 62)
        Me.BottomPanel.TabIndex = 17
        '
        'OkButton
        '
        Me.OkButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.OkButton.ActiveImage = Nothing
        Me.OkButton.FlatAppearance.BorderSize = 0
        Me.OkButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.OkButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.OkButton.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OkButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OkButton.ForeColor = System.Drawing.Color.White
        Me.OkButton.Location = New System.Drawing.Point(255, 12)
        Me.OkButton.Name = "cmdOK"
        Me.OkButton.CornerRadius = 0
        Me.OkButton.Size = New System.Drawing.Size(91, 38)
        Me.OkButton.TabIndex = 13
        Me.OkButton.Text = "OK"
        Me.OkButton.UseVisualStyleBackColor = False
        '
        'CancelButton
        '
        Me.CancelButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.CancelButton.ActiveImage = Nothing
        Me.CancelButton.FlatAppearance.BorderSize = 0
        Me.CancelButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.CancelButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.CancelButton.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CancelButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CancelButton.ForeColor = System.Drawing.Color.White
        Me.CancelButton.Location = New System.Drawing.Point(352, 12)
        Me.CancelButton.Name = "cmdCancel"
        Me.CancelButton.CornerRadius = 0
        Me.CancelButton.Size = New System.Drawing.Size(131, 38)
        Me.CancelButton.TabIndex = 15
        Me.CancelButton.Text = "Cancel"
        Me.CancelButton.UseVisualStyleBackColor = False
        '
        'LoginButton
        '
        Me.LoginButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.LoginButton.ActiveImage = Nothing
        Me.LoginButton.FlatAppearance.BorderSize = 0
        Me.LoginButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.LoginButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.LoginButton.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.LoginButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LoginButton.ForeColor = System.Drawing.Color.White
        Me.LoginButton.Location = New System.Drawing.Point(392, 38)
        Me.LoginButton.Name = "cmdLogin"
        Me.LoginButton.CornerRadius = 0
        Me.LoginButton.Size = New System.Drawing.Size(91, 38)
        Me.LoginButton.TabIndex = 18
        Me.LoginButton.Text = "Login"
        Me.LoginButton.UseVisualStyleBackColor = False
        '
        'ExistingPanel
        '
        Me.ExistingPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.ExistingPanel.Controls.Add(Me.EndStreamButton)
        Me.ExistingPanel.Controls.Add(Me.ExistingLabel)
        Me.ExistingPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ExistingPanel.Location = New System.Drawing.Point(0, 0)
        Me.ExistingPanel.Name = "pExisting"
        Me.ExistingPanel.Size = New System.Drawing.Size(489, 39)
        Me.ExistingPanel.TabIndex = 22
        Me.ExistingPanel.Visible = False
        '
        'EndStreamButton
        '
        Me.EndStreamButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.EndStreamButton.ActiveImage = Nothing
        Me.EndStreamButton.FlatAppearance.BorderSize = 0
        Me.EndStreamButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.EndStreamButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.EndStreamButton.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.EndStreamButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EndStreamButton.ForeColor = System.Drawing.Color.White
        Me.EndStreamButton.Location = New System.Drawing.Point(352, 7)
        Me.EndStreamButton.Name = "cmdEndStream"
        Me.EndStreamButton.CornerRadius = 0
        Me.EndStreamButton.Size = New System.Drawing.Size(131, 26)
        Me.EndStreamButton.TabIndex = 16
        Me.EndStreamButton.Text = "End Stream"
        Me.EndStreamButton.UseVisualStyleBackColor = False
        '
        'ExistingLabel
        '
        Me.ExistingLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExistingLabel.ForeColor = System.Drawing.Color.Lime
        Me.ExistingLabel.Location = New System.Drawing.Point(12, 9)
        Me.ExistingLabel.Name = "lblExisting"
        Me.ExistingLabel.Size = New System.Drawing.Size(334, 22)
        Me.ExistingLabel.TabIndex = 0
        Me.ExistingLabel.Text = "Stream already in progress. "
        Me.ExistingLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ContainerPanel
        '
        Me.ContainerPanel.Controls.Add(Me.AccountTextBox)
        Me.ContainerPanel.Controls.Add(Me.TitleLabel)
        Me.ContainerPanel.Controls.Add(Me.TitleTextBox)
        Me.ContainerPanel.Controls.Add(Me.LoginButton)
        Me.ContainerPanel.Controls.Add(Me.AccountLabel)
        Me.ContainerPanel.Location = New System.Drawing.Point(0, 39)
        Me.ContainerPanel.Name = "pContainer"
        Me.ContainerPanel.Size = New System.Drawing.Size(486, 188)
        Me.ContainerPanel.TabIndex = 23
        '
        'frmTwitterSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(489, 291)
        Me.Controls.Add(Me.ContainerPanel)
        Me.Controls.Add(Me.ExistingPanel)
        Me.Controls.Add(Me.BottomPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTwitterSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Settings"
        Me.BottomPanel.ResumeLayout(False)
        Me.ExistingPanel.ResumeLayout(False)
        Me.ContainerPanel.ResumeLayout(False)
        Me.ContainerPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents TitleTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AccountTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AccountLabel As System.Windows.Forms.Label
    Friend WithEvents BottomPanel As System.Windows.Forms.Panel
    Friend WithEvents OkButton As calneRel.StyledButton
    Friend Shadows WithEvents CancelButton As calneRel.StyledButton
    Friend WithEvents LoginButton As calneRel.StyledButton
    Friend WithEvents ExistingPanel As System.Windows.Forms.Panel
    Friend WithEvents EndStreamButton As calneRel.StyledButton
    Friend WithEvents ExistingLabel As System.Windows.Forms.Label
    Friend WithEvents ContainerPanel As System.Windows.Forms.Panel
End Class
End Namespace
