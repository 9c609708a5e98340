Namespace calneRel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UIBorderSettings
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
        Me.RadiusTextBox = New System.Windows.Forms.TextBox()
        Me.RadiusLabel = New System.Windows.Forms.Label()
        Me.ThicknessTextBox = New System.Windows.Forms.TextBox()
        Me.ThicknessLabel = New System.Windows.Forms.Label()
        Me.ColourPictureBox = New System.Windows.Forms.PictureBox()
        Me.ColourLabel = New System.Windows.Forms.Label()
        CType(Me.ColourPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RadiusTextBox
        '
        Me.RadiusTextBox.Location = New System.Drawing.Point(335, 3)
        Me.RadiusTextBox.Name = "txtRadius"
        Me.RadiusTextBox.Size = New System.Drawing.Size(43, 20)
        Me.RadiusTextBox.TabIndex = 11
        Me.RadiusTextBox.Text = "0"
        '
        'RadiusLabel
        '
        Me.RadiusLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadiusLabel.Location = New System.Drawing.Point(263, 4)
        Me.RadiusLabel.Name = "lblRadius"
        Me.RadiusLabel.Size = New System.Drawing.Size(68, 16)
        Me.RadiusLabel.TabIndex = 10
        Me.RadiusLabel.Text = "Radius:"
        Me.RadiusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ThicknessTextBox
        '
        Me.ThicknessTextBox.Location = New System.Drawing.Point(220, 3)
        Me.ThicknessTextBox.Name = "txtThickness"
        Me.ThicknessTextBox.Size = New System.Drawing.Size(37, 20)
        Me.ThicknessTextBox.TabIndex = 9
        Me.ThicknessTextBox.Text = "0"
        '
        'ThicknessLabel
        '
        Me.ThicknessLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ThicknessLabel.Location = New System.Drawing.Point(125, 4)
        Me.ThicknessLabel.Name = "lblThickness"
        Me.ThicknessLabel.Size = New System.Drawing.Size(91, 16)
        Me.ThicknessLabel.TabIndex = 8
        Me.ThicknessLabel.Text = "Thickness:"
        Me.ThicknessLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ColourPictureBox
        '
        Me.ColourPictureBox.BackColor = System.Drawing.Color.White
        Me.ColourPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ColourPictureBox.Location = New System.Drawing.Point(92, 3)
        Me.ColourPictureBox.Name = "pctColour"
        Me.ColourPictureBox.Size = New System.Drawing.Size(29, 24)
        Me.ColourPictureBox.TabIndex = 7
        Me.ColourPictureBox.TabStop = False
        '
        'ColourLabel
        '
        Me.ColourLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ColourLabel.Location = New System.Drawing.Point(10, 4)
        Me.ColourLabel.Name = "lblColour"
        Me.ColourLabel.Size = New System.Drawing.Size(76, 16)
        Me.ColourLabel.TabIndex = 6
        Me.ColourLabel.Text = "Colour:"
        Me.ColourLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'UIBorderSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.RadiusTextBox)
        Me.Controls.Add(Me.RadiusLabel)
        Me.Controls.Add(Me.ThicknessTextBox)
        Me.Controls.Add(Me.ThicknessLabel)
        Me.Controls.Add(Me.ColourPictureBox)
        Me.Controls.Add(Me.ColourLabel)
        Me.Name = "UIBorderSettings"
        Me.Size = New System.Drawing.Size(388, 31)
        CType(Me.ColourPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RadiusTextBox As System.Windows.Forms.TextBox
    Friend WithEvents RadiusLabel As System.Windows.Forms.Label
    Friend WithEvents ThicknessTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ThicknessLabel As System.Windows.Forms.Label
    Friend WithEvents ColourPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents ColourLabel As System.Windows.Forms.Label

End Class
End Namespace
