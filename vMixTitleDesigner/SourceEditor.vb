' A property-grid editor for a file path string. It opens a file picker that starts at the current
' value and is filtered to common image types. Cancelling returns the value unchanged. The Modal
' style makes the grid show a button that opens the picker.
Imports System.ComponentModel
Imports System.Drawing.Design

Public Class SourceEditor
    Inherits System.Drawing.Design.UITypeEditor

    Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, value As Object) As Object
        Using dlg As New OpenFileDialog
            dlg.FileName = CType(value, String)
            dlg.Filter = "All Images|*.jpg;*.jpeg;*.png;*.gif;*.bmp|All Files|*.*"
            If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                Return dlg.FileName
            End If
        End Using
        Return value
    End Function

    Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function

End Class
