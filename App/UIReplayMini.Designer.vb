<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UIReplayMini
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
        Me.Mark10Button = New ActionButton()
        Me.cmdRMark5 = New ActionButton()
        Me.cmdRecButton = New ActionButton()
        Me.ConfigButton = New ActionButton()
        Me.cmdReplay = New ActionButton()
        Me.SuspendLayout()
        '
        'Mark10Button
        '
        Me.Mark10Button.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.Mark10Button.BackgroundImage = Nothing
        Me.Mark10Button.FlatAppearance.BorderSize = 0
        Me.Mark10Button.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.Mark10Button.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.Mark10Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Mark10Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Mark10Button.ForeColor = System.Drawing.Color.White
        Me.Mark10Button.Location = New System.Drawing.Point(4, 76)
        Me.Mark10Button.Name = "cmdrMark10"
        Me.Mark10Button.StateCount = 0
        Me.Mark10Button.Size = New System.Drawing.Size(32, 32)
        Me.Mark10Button.TabIndex = 15
        Me.Mark10Button.Text = "-10"
        Me.Mark10Button.UseVisualStyleBackColor = False
        '
        'cmdRMark5
        '
        Me.cmdRMark5.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.cmdRMark5.BackgroundImage = Nothing
        Me.cmdRMark5.FlatAppearance.BorderSize = 0
        Me.cmdRMark5.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdRMark5.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdRMark5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRMark5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRMark5.ForeColor = System.Drawing.Color.White
        Me.cmdRMark5.Location = New System.Drawing.Point(4, 38)
        Me.cmdRMark5.Name = "cmdRMark5"
        Me.cmdRMark5.StateCount = 0
        Me.cmdRMark5.Size = New System.Drawing.Size(32, 32)
        Me.cmdRMark5.TabIndex = 14
        Me.cmdRMark5.Text = "-5"
        Me.cmdRMark5.UseVisualStyleBackColor = False
        '
        'cmdRecButton
        '
        Me.cmdRecButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.cmdRecButton.BackgroundImage = Nothing
        Me.cmdRecButton.FlatAppearance.BorderSize = 0
        Me.cmdRecButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdRecButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdRecButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRecButton.Font = New System.Drawing.Font("Wingdings", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.cmdRecButton.ForeColor = System.Drawing.Color.White
        Me.cmdRecButton.Location = New System.Drawing.Point(4, 0)
        Me.cmdRecButton.Name = "cmdRecButton"
        Me.cmdRecButton.StateCount = 0
        Me.cmdRecButton.Size = New System.Drawing.Size(32, 32)
        Me.cmdRecButton.TabIndex = 13
        Me.cmdRecButton.Text = "l"
        Me.cmdRecButton.UseVisualStyleBackColor = False
        '
        'ConfigButton
        '
        Me.ConfigButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.ConfigButton.BackgroundImage = Nothing
        Me.ConfigButton.FlatAppearance.BorderSize = 0
        Me.ConfigButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.ConfigButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.ConfigButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ConfigButton.Font = New System.Drawing.Font("Wingdings", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.ConfigButton.ForeColor = System.Drawing.Color.White
        Me.ConfigButton.Image = My.Resources.Resources.m
        Me.ConfigButton.Location = New System.Drawing.Point(4, 153)
        Me.ConfigButton.Name = "cmdConfig"
        Me.ConfigButton.StateCount = 0
        Me.ConfigButton.Size = New System.Drawing.Size(32, 32)
        Me.ConfigButton.TabIndex = 12
        Me.ConfigButton.UseVisualStyleBackColor = False
        '
        'cmdReplay
        '
        Me.cmdReplay.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.cmdReplay.BackgroundImage = Nothing
        Me.cmdReplay.FlatAppearance.BorderSize = 0
        Me.cmdReplay.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdReplay.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.cmdReplay.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdReplay.Font = New System.Drawing.Font("Wingdings", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.cmdReplay.ForeColor = System.Drawing.Color.White
        Me.cmdReplay.Image = My.Resources.Resources.zzu
        Me.cmdReplay.Location = New System.Drawing.Point(4, 114)
        Me.cmdReplay.Name = "cmdReplay"
        Me.cmdReplay.StateCount = 0
        Me.cmdReplay.Size = New System.Drawing.Size(32, 32)
        Me.cmdReplay.TabIndex = 16
        Me.cmdReplay.UseVisualStyleBackColor = False
        '
        'UIReplayMini
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.cmdReplay)
        Me.Controls.Add(Me.Mark10Button)
        Me.Controls.Add(Me.cmdRMark5)
        Me.Controls.Add(Me.cmdRecButton)
        Me.Controls.Add(Me.ConfigButton)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "UIReplayMini"
        Me.Size = New System.Drawing.Size(38, 192)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ConfigButton As ActionButton
    Friend WithEvents cmdRecButton As ActionButton
    Friend WithEvents cmdRMark5 As ActionButton
    Friend WithEvents Mark10Button As ActionButton
    Friend WithEvents cmdReplay As ActionButton
End Class
