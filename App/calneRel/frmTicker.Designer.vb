Namespace calneRel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTicker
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
        Me.CancelButtonControl = New System.Windows.Forms.Button
        Me.OkButtonControl = New System.Windows.Forms.Button
        Me.SpeedLabel = New System.Windows.Forms.Label
        Me.SpeedComboBox = New System.Windows.Forms.ComboBox
        Me.DirectionComboBox = New System.Windows.Forms.ComboBox
        Me.DirectionLabel = New System.Windows.Forms.Label
        Me.TypeLabel = New System.Windows.Forms.Label
        Me.TypeComboBox = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'CancelButtonControl
        '
        Me.CancelButtonControl.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButtonControl.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButtonControl.Location = New System.Drawing.Point(219, 109)
        Me.CancelButtonControl.Name = "cmdCancel"
        Me.CancelButtonControl.Size = New System.Drawing.Size(111, 44)
        Me.CancelButtonControl.TabIndex = 4
        Me.CancelButtonControl.Text = "Cancel"
        Me.CancelButtonControl.UseVisualStyleBackColor = True
        '
        'OkButtonControl
        '
        Me.OkButtonControl.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButtonControl.Location = New System.Drawing.Point(133, 109)
        Me.OkButtonControl.Name = "cmdOK"
        Me.OkButtonControl.Size = New System.Drawing.Size(80, 44)
        Me.OkButtonControl.TabIndex = 3
        Me.OkButtonControl.Text = "OK"
        Me.OkButtonControl.UseVisualStyleBackColor = True
        '
        'SpeedLabel
        '
        Me.SpeedLabel.AutoSize = True
        Me.SpeedLabel.Location = New System.Drawing.Point(24, 22)
        Me.SpeedLabel.Name = "lblSpeed"
        Me.SpeedLabel.Size = New System.Drawing.Size(38, 13)
        Me.SpeedLabel.TabIndex = 5
        Me.SpeedLabel.Text = "Speed"
        '
        'SpeedComboBox
        '
        Me.SpeedComboBox.FormattingEnabled = True
        Me.SpeedComboBox.Location = New System.Drawing.Point(85, 19)
        Me.SpeedComboBox.Name = "cboSpeed"
        Me.SpeedComboBox.Size = New System.Drawing.Size(245, 21)
        Me.SpeedComboBox.TabIndex = 6
        '
        'DirectionComboBox
        '
        Me.DirectionComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DirectionComboBox.FormattingEnabled = True
        Me.DirectionComboBox.Location = New System.Drawing.Point(85, 46)
        Me.DirectionComboBox.Name = "cboDirection"
        Me.DirectionComboBox.Size = New System.Drawing.Size(245, 21)
        Me.DirectionComboBox.TabIndex = 7
        '
        'DirectionLabel
        '
        Me.DirectionLabel.AutoSize = True
        Me.DirectionLabel.Location = New System.Drawing.Point(24, 49)
        Me.DirectionLabel.Name = "lblDirection"
        Me.DirectionLabel.Size = New System.Drawing.Size(49, 13)
        Me.DirectionLabel.TabIndex = 8
        Me.DirectionLabel.Text = "Direction"
        '
        'TypeLabel
        '
        Me.TypeLabel.AutoSize = True
        Me.TypeLabel.Location = New System.Drawing.Point(24, 76)
        Me.TypeLabel.Name = "lblType"
        Me.TypeLabel.Size = New System.Drawing.Size(31, 13)
        Me.TypeLabel.TabIndex = 10
        Me.TypeLabel.Text = "Type"
        '
        'TypeComboBox
        '
        Me.TypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TypeComboBox.FormattingEnabled = True
        Me.TypeComboBox.Location = New System.Drawing.Point(85, 73)
        Me.TypeComboBox.Name = "cboType"
        Me.TypeComboBox.Size = New System.Drawing.Size(245, 21)
        Me.TypeComboBox.TabIndex = 9
        '
        'frmTicker
        '
        Me.AcceptButton = Me.OkButtonControl
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.CancelButtonControl
        Me.ClientSize = New System.Drawing.Size(342, 165)
        Me.Controls.Add(Me.TypeLabel)
        Me.Controls.Add(Me.TypeComboBox)
        Me.Controls.Add(Me.DirectionLabel)
        Me.Controls.Add(Me.DirectionComboBox)
        Me.Controls.Add(Me.SpeedComboBox)
        Me.Controls.Add(Me.SpeedLabel)
        Me.Controls.Add(Me.CancelButtonControl)
        Me.Controls.Add(Me.OkButtonControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTicker"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Ticker"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CancelButtonControl As System.Windows.Forms.Button
    Friend WithEvents OkButtonControl As System.Windows.Forms.Button
    Friend WithEvents SpeedLabel As System.Windows.Forms.Label
    Friend WithEvents SpeedComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents DirectionComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents DirectionLabel As System.Windows.Forms.Label
    Friend WithEvents TypeLabel As System.Windows.Forms.Label
    Friend WithEvents TypeComboBox As System.Windows.Forms.ComboBox
End Class
End Namespace
