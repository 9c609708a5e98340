Namespace calneRel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSRTQuality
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
        Me.Footer = New System.Windows.Forms.Panel()
        Me.SaveButton = New StyledButton()
        Me.CancelButton = New StyledButton()
        Me.VideoBitrateLabel = New System.Windows.Forms.Label()
        Me.VideoBitrateTextBox = New System.Windows.Forms.TextBox()
        Me.AudioBitrateTextBox = New System.Windows.Forms.TextBox()
        Me.AudioBitrateLabel = New System.Windows.Forms.Label()
        Me.VideoCodecComboBox = New System.Windows.Forms.ComboBox()
        Me.VideoCodecLabel = New System.Windows.Forms.Label()
        Me.VideoLabel = New System.Windows.Forms.Label()
        Me.AudioLabel = New System.Windows.Forms.Label()
        Me.Footer.SuspendLayout()
        Me.SuspendLayout()
        '
        'pFooter
        '
        Me.Footer.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.Footer.Controls.Add(Me.SaveButton)
        Me.Footer.Controls.Add(Me.CancelButton)
        Me.Footer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Footer.Location = New System.Drawing.Point(0, 172)
        Me.Footer.Name = "pFooter"
        Me.Footer.Size = New System.Drawing.Size(477, 52)
        Me.Footer.TabIndex = 13
        '
        'cmdSave
        '
        Me.SaveButton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SaveButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.SaveButton.ButtonImage = Nothing
        Me.SaveButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.SaveButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.SaveButton.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SaveButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.SaveButton.ForeColor = System.Drawing.Color.White
        Me.SaveButton.Location = New System.Drawing.Point(219, 8)
        Me.SaveButton.Name = "cmdSave"
        Me.SaveButton.CornerRadius = 0
        Me.SaveButton.Size = New System.Drawing.Size(105, 35)
        Me.SaveButton.TabIndex = 0
        Me.SaveButton.Text = "Save"
        Me.SaveButton.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.CancelButton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.ButtonImage = Nothing
        Me.CancelButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.CancelButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.CancelButton.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CancelButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.CancelButton.ForeColor = System.Drawing.Color.White
        Me.CancelButton.Location = New System.Drawing.Point(330, 8)
        Me.CancelButton.Name = "cmdCancel"
        Me.CancelButton.CornerRadius = 0
        Me.CancelButton.Size = New System.Drawing.Size(134, 35)
        Me.CancelButton.TabIndex = 1
        Me.CancelButton.Text = "Cancel"
        Me.CancelButton.UseVisualStyleBackColor = False
        '
        'lblVideoBitrate
        '
        Me.VideoBitrateLabel.ForeColor = System.Drawing.Color.White
        Me.VideoBitrateLabel.Location = New System.Drawing.Point(21, 60)
        Me.VideoBitrateLabel.Name = "lblVideoBitrate"
        Me.VideoBitrateLabel.Size = New System.Drawing.Size(178, 23)
        Me.VideoBitrateLabel.TabIndex = 169
        Me.VideoBitrateLabel.Text = "Bitrate (kbps)"
        Me.VideoBitrateLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtVideoBitrate
        '
        Me.VideoBitrateTextBox.Location = New System.Drawing.Point(219, 62)
        Me.VideoBitrateTextBox.Name = "txtVideoBitrate"
        Me.VideoBitrateTextBox.Size = New System.Drawing.Size(241, 20)
        Me.VideoBitrateTextBox.TabIndex = 170
        '
        'txtAudioBitrate
        '
        Me.AudioBitrateTextBox.Location = New System.Drawing.Point(219, 123)
        Me.AudioBitrateTextBox.Name = "txtAudioBitrate"
        Me.AudioBitrateTextBox.Size = New System.Drawing.Size(241, 20)
        Me.AudioBitrateTextBox.TabIndex = 172
        '
        'lblAudioBitrate
        '
        Me.AudioBitrateLabel.ForeColor = System.Drawing.Color.White
        Me.AudioBitrateLabel.Location = New System.Drawing.Point(21, 121)
        Me.AudioBitrateLabel.Name = "lblAudioBitrate"
        Me.AudioBitrateLabel.Size = New System.Drawing.Size(178, 23)
        Me.AudioBitrateLabel.TabIndex = 171
        Me.AudioBitrateLabel.Text = "Bitrate (kbps)"
        Me.AudioBitrateLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboVideoCodec
        '
        Me.VideoCodecComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.VideoCodecComboBox.FormattingEnabled = True
        Me.VideoCodecComboBox.Location = New System.Drawing.Point(219, 35)
        Me.VideoCodecComboBox.Name = "cboVideoCodec"
        Me.VideoCodecComboBox.Size = New System.Drawing.Size(241, 21)
        Me.VideoCodecComboBox.TabIndex = 173
        '
        'lblVideoCodec
        '
        Me.VideoCodecLabel.ForeColor = System.Drawing.Color.White
        Me.VideoCodecLabel.Location = New System.Drawing.Point(21, 35)
        Me.VideoCodecLabel.Name = "lblVideoCodec"
        Me.VideoCodecLabel.Size = New System.Drawing.Size(178, 23)
        Me.VideoCodecLabel.TabIndex = 174
        Me.VideoCodecLabel.Text = "Codec"
        Me.VideoCodecLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblVideo
        '
        Me.VideoLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VideoLabel.ForeColor = System.Drawing.Color.White
        Me.VideoLabel.Location = New System.Drawing.Point(219, 7)
        Me.VideoLabel.Name = "lblVideo"
        Me.VideoLabel.Size = New System.Drawing.Size(178, 23)
        Me.VideoLabel.TabIndex = 175
        Me.VideoLabel.Text = "Video"
        Me.VideoLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAudio
        '
        Me.AudioLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AudioLabel.ForeColor = System.Drawing.Color.White
        Me.AudioLabel.Location = New System.Drawing.Point(219, 96)
        Me.AudioLabel.Name = "lblAudio"
        Me.AudioLabel.Size = New System.Drawing.Size(178, 23)
        Me.AudioLabel.TabIndex = 176
        Me.AudioLabel.Text = "Audio"
        Me.AudioLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmSRTQuality
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(477, 224)
        Me.Controls.Add(Me.AudioLabel)
        Me.Controls.Add(Me.VideoLabel)
        Me.Controls.Add(Me.VideoCodecLabel)
        Me.Controls.Add(Me.VideoCodecComboBox)
        Me.Controls.Add(Me.AudioBitrateTextBox)
        Me.Controls.Add(Me.AudioBitrateLabel)
        Me.Controls.Add(Me.VideoBitrateTextBox)
        Me.Controls.Add(Me.VideoBitrateLabel)
        Me.Controls.Add(Me.Footer)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSRTQuality"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SRT Quality"
        Me.Footer.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

End Sub
    Friend WithEvents Footer As System.Windows.Forms.Panel
    Friend WithEvents SaveButton As StyledButton
    Friend Shadows WithEvents CancelButton As StyledButton
    Friend WithEvents VideoBitrateLabel As System.Windows.Forms.Label
    Friend WithEvents VideoBitrateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AudioBitrateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AudioBitrateLabel As System.Windows.Forms.Label
    Friend WithEvents VideoCodecComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents VideoCodecLabel As System.Windows.Forms.Label
    Friend WithEvents VideoLabel As System.Windows.Forms.Label
    Friend WithEvents AudioLabel As System.Windows.Forms.Label
End Class
End Namespace
