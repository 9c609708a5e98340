' Lets the user pick an edition store and a signature file for manual registration. Load shows the
' machine ID; OK checks both paths exist, registers them, then quits the application so the
' restart completes registration.
Imports System.IO
Imports System.Environment

Namespace calneRel
Public Class frmManual

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Setting DialogResult on a modal form closes it.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Only existence is checked; file contents are not inspected before RegisterManual.
        If (Not System.IO.File.Exists(txtEditionStore.Text)) Then
            MsgBox("Invalid Edition Store", MsgBoxStyle.Critical)
            Return
        End If

        If (Not System.IO.File.Exists(txtSignature.Text)) Then
            MsgBox("Invalid Signature", MsgBoxStyle.Critical)
            Return
        End If

        LicenseManager.Instance.RegisterManual(txtEditionStore.Text, txtSignature.Text)
        Me.DialogResult = Windows.Forms.DialogResult.OK

        MsgBox("Please restart calneRel to complete the registration", MsgBoxStyle.Information)
        ' Ends the whole application, not just this dialog, matching the restart message above.
        Application.Exit()
    End Sub

    Private Sub frmManual_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CurrentTheme.ApplyTheme(Me) 'Theme the form

        txtMachineID.Text = LicenseManager.Instance.GetMachineID()
    End Sub

    Private Sub cmdBrowseEdition_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseEdition.Click
        ' fOpen is shared by both browse buttons, so each sets its own filter, here matching only
        ' files named EditionStore.xml.
        fOpen.Filter = ("Edition Store|EditionStore.xml")

        If (fOpen.ShowDialog = Windows.Forms.DialogResult.OK) Then
            txtEditionStore.Text = fOpen.FileName
        End If
    End Sub

    Private Sub cmdBrowseSignature_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseSignature.Click
        fOpen.Filter = ("Signature|Signature.xml")

        If (fOpen.ShowDialog = Windows.Forms.DialogResult.OK) Then
            txtSignature.Text = fOpen.FileName
        End If
    End Sub
End Class
End Namespace
