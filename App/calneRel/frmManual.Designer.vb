Namespace calneRel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmManual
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmManual))
        Me.lblMachineID = New System.Windows.Forms.Label()
        Me.txtMachineID = New System.Windows.Forms.TextBox()
        Me.lblHelp = New System.Windows.Forms.Label()
        Me.lblEditionStore = New System.Windows.Forms.Label()
        Me.txtEditionStore = New System.Windows.Forms.TextBox()
        Me.cmdBrowseEdition = New System.Windows.Forms.Button()
        Me.cmdBrowseSignature = New System.Windows.Forms.Button()
        Me.txtSignature = New System.Windows.Forms.TextBox()
        Me.lblSignature = New System.Windows.Forms.Label()
        Me.fOpen = New System.Windows.Forms.OpenFileDialog()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.lblLicense = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblMachineID
        '
        Me.lblMachineID.AutoSize = True
        Me.lblMachineID.Location = New System.Drawing.Point(47, 58)
        Me.lblMachineID.Name = "lblMachineID"
        Me.lblMachineID.Size = New System.Drawing.Size(65, 13)
        Me.lblMachineID.TabIndex = 0
        Me.lblMachineID.Text = "Machine ID:"
        '
        'txtMachineID
        '
        Me.txtMachineID.Location = New System.Drawing.Point(118, 55)
        Me.txtMachineID.MaxLength = 1048576
        Me.txtMachineID.Multiline = True
        Me.txtMachineID.Name = "txtMachineID"
        Me.txtMachineID.ReadOnly = True
        Me.txtMachineID.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMachineID.Size = New System.Drawing.Size(418, 118)
        Me.txtMachineID.TabIndex = 1
        '
        'lblHelp
        '
        Me.lblHelp.AutoSize = True
        Me.lblHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHelp.Location = New System.Drawing.Point(118, 189)
        Me.lblHelp.Name = "lblHelp"
        Me.lblHelp.Size = New System.Drawing.Size(418, 13)
        Me.lblHelp.TabIndex = 2
        Me.lblHelp.Text = "Email the MachineID above to registration@support.example for further instructions."
        '
        'lblEditionStore
        '
        Me.lblEditionStore.AutoSize = True
        Me.lblEditionStore.Location = New System.Drawing.Point(28, 229)
        Me.lblEditionStore.Name = "lblEditionStore"
        Me.lblEditionStore.Size = New System.Drawing.Size(85, 13)
        Me.lblEditionStore.TabIndex = 3
        Me.lblEditionStore.Text = "EditionStore.xml:"
        '
        'txtEditionStore
        '
        Me.txtEditionStore.Location = New System.Drawing.Point(119, 226)
        Me.txtEditionStore.Name = "txtEditionStore"
        Me.txtEditionStore.ReadOnly = True
        Me.txtEditionStore.Size = New System.Drawing.Size(289, 20)
        Me.txtEditionStore.TabIndex = 4
        '
        'cmdBrowseEdition
        '
        Me.cmdBrowseEdition.Location = New System.Drawing.Point(421, 224)
        Me.cmdBrowseEdition.Name = "cmdBrowseEdition"
        Me.cmdBrowseEdition.Size = New System.Drawing.Size(115, 22)
        Me.cmdBrowseEdition.TabIndex = 5
        Me.cmdBrowseEdition.Text = "Browse"
        Me.cmdBrowseEdition.UseVisualStyleBackColor = True
        '
        'cmdBrowseSignature
        '
        Me.cmdBrowseSignature.Location = New System.Drawing.Point(421, 252)
        Me.cmdBrowseSignature.Name = "cmdBrowseSignature"
        Me.cmdBrowseSignature.Size = New System.Drawing.Size(115, 22)
        Me.cmdBrowseSignature.TabIndex = 8
        Me.cmdBrowseSignature.Text = "Browse"
        Me.cmdBrowseSignature.UseVisualStyleBackColor = True
        '
        'txtSignature
        '
        Me.txtSignature.Location = New System.Drawing.Point(119, 254)
        Me.txtSignature.Name = "txtSignature"
        Me.txtSignature.ReadOnly = True
        Me.txtSignature.Size = New System.Drawing.Size(289, 20)
        Me.txtSignature.TabIndex = 7
        '
        'lblSignature
        '
        Me.lblSignature.AutoSize = True
        Me.lblSignature.Location = New System.Drawing.Point(40, 257)
        Me.lblSignature.Name = "lblSignature"
        Me.lblSignature.Size = New System.Drawing.Size(73, 13)
        Me.lblSignature.TabIndex = 6
        Me.lblSignature.Text = "Signature.xml:"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(414, 293)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(122, 42)
        Me.cmdCancel.TabIndex = 10
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(306, 293)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(102, 42)
        Me.cmdOK.TabIndex = 9
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'lblLicense
        '
        Me.lblLicense.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLicense.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblLicense.Location = New System.Drawing.Point(46, 10)
        Me.lblLicense.Name = "lblLicense"
        Me.lblLicense.Size = New System.Drawing.Size(490, 33)
        Me.lblLicense.TabIndex = 11
        Me.lblLicense.Text = "Manual Registration is for purchased licenses only. Please use Internet Registrat" & _
            "ion for Basic and Trial editions."
        '
        'frmManual
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(557, 347)
        Me.Controls.Add(Me.lblLicense)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdBrowseSignature)
        Me.Controls.Add(Me.txtSignature)
        Me.Controls.Add(Me.lblSignature)
        Me.Controls.Add(Me.cmdBrowseEdition)
        Me.Controls.Add(Me.txtEditionStore)
        Me.Controls.Add(Me.lblEditionStore)
        Me.Controls.Add(Me.lblHelp)
        Me.Controls.Add(Me.txtMachineID)
        Me.Controls.Add(Me.lblMachineID)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmManual"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Manual Registration"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblMachineID As System.Windows.Forms.Label
    Friend WithEvents txtMachineID As System.Windows.Forms.TextBox
    Friend WithEvents lblHelp As System.Windows.Forms.Label
    Friend WithEvents lblEditionStore As System.Windows.Forms.Label
    Friend WithEvents txtEditionStore As System.Windows.Forms.TextBox
    Friend WithEvents cmdBrowseEdition As System.Windows.Forms.Button
    Friend WithEvents cmdBrowseSignature As System.Windows.Forms.Button
    Friend WithEvents txtSignature As System.Windows.Forms.TextBox
    Friend WithEvents lblSignature As System.Windows.Forms.Label
    Friend WithEvents fOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents lblLicense As System.Windows.Forms.Label
End Class
End Namespace
