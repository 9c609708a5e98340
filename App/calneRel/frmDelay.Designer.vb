Namespace calneRel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDelay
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDelay))
        Me.tDelay = New System.Windows.Forms.TrackBar
        Me.txtDelay = New System.Windows.Forms.TextBox
        Me.cmdClose = New System.Windows.Forms.Button
        Me.lblMilliseconds = New System.Windows.Forms.Label
        Me.cmdReset = New System.Windows.Forms.Button
        CType(Me.tDelay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tDelay
        '
        Me.tDelay.LargeChange = 10
        Me.tDelay.Location = New System.Drawing.Point(12, 12)
        Me.tDelay.Maximum = 2000
        Me.tDelay.Name = "tDelay"
        Me.tDelay.Size = New System.Drawing.Size(260, 45)
        Me.tDelay.TabIndex = 0
        Me.tDelay.TickFrequency = 100
        '
        'txtDelay
        '
        Me.txtDelay.Location = New System.Drawing.Point(101, 57)
        Me.txtDelay.Name = "txtDelay"
        Me.txtDelay.Size = New System.Drawing.Size(81, 20)
        Me.txtDelay.TabIndex = 1
        Me.txtDelay.Text = "0"
        Me.txtDelay.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(259, 90)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(99, 33)
        Me.cmdClose.TabIndex = 2
        Me.cmdClose.Text = "&Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'lblMilliseconds
        '
        Me.lblMilliseconds.AutoSize = True
        Me.lblMilliseconds.Location = New System.Drawing.Point(188, 60)
        Me.lblMilliseconds.Name = "lblMilliseconds"
        Me.lblMilliseconds.Size = New System.Drawing.Size(63, 13)
        Me.lblMilliseconds.TabIndex = 3
        Me.lblMilliseconds.Text = "milliseconds"
        '
        'cmdReset
        '
        Me.cmdReset.Location = New System.Drawing.Point(278, 12)
        Me.cmdReset.Name = "cmdReset"
        Me.cmdReset.Size = New System.Drawing.Size(80, 27)
        Me.cmdReset.TabIndex = 4
        Me.cmdReset.Text = "Reset"
        Me.cmdReset.UseVisualStyleBackColor = True
        '
        'frmDelay
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(364, 131)
        Me.Controls.Add(Me.cmdReset)
        Me.Controls.Add(Me.lblMilliseconds)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.txtDelay)
        Me.Controls.Add(Me.tDelay)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmDelay"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Audio Delay"
        CType(Me.tDelay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tDelay As System.Windows.Forms.TrackBar
    Friend WithEvents txtDelay As System.Windows.Forms.TextBox
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents lblMilliseconds As System.Windows.Forms.Label
    Friend WithEvents cmdReset As System.Windows.Forms.Button
End Class
End Namespace
