Option Strict On
Option Explicit On

''' <summary>
''' Drop-down of preset sizes for FontSize.
''' </summary>
Public Class FontSizeEditor
    Inherits System.Drawing.Design.UITypeEditor
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The current size is preselected by matching its text against the list. A value of 12 gives
    ''' "12" and selects 12, while 12.5 matches nothing. The selected item is returned, or the
    ''' original value when none was picked.
    ''' </summary>
    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, _
   ByVal provider As System.IServiceProvider, _
   ByVal value As Object) _
   As Object

        If provider IsNot Nothing Then
            ' Get the editor service.
            Dim edSvc As System.Windows.Forms.Design.IWindowsFormsEditorService = CType(provider.GetService(GetType(System.Windows.Forms.Design.IWindowsFormsEditorService)), System.Windows.Forms.Design.IWindowsFormsEditorService)

            ' If we got the editor service open a dropdown list for it.
            If edSvc IsNot Nothing Then
                ' Create a drop down box and hook up the handler
                Using fontFamilyDropdown As New FontSizeDropdown(edSvc)
                    ' Use the existing size as the selected item
                    fontFamilyDropdown.Text = CStr(value)

                    ' Show the control
                    edSvc.DropDownControl(fontFamilyDropdown)

                    ' Return the value 
                    If fontFamilyDropdown.SelectedItem Is Nothing Then Return value
                    Return fontFamilyDropdown.SelectedItem
                End Using
            End If
        End If

        ' If the service is unable to provide an editor use the default one.
        Return MyBase.EditValue(context, provider, value)
    End Function

    Public Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) _
    As System.Drawing.Design.UITypeEditorEditStyle
        ' Indicate that we display a drop-down editor.
        Return System.Drawing.Design.UITypeEditorEditStyle.DropDown
    End Function
End Class

Public Class FontSizeDropdown
    Inherits System.Windows.Forms.ListBox
    Private m_EditorService As System.Windows.Forms.Design.IWindowsFormsEditorService
    Public Sub New(ByVal editorService As System.Windows.Forms.Design.IWindowsFormsEditorService)
        ' ListBox has a poor border style, fix it here.
        Me.Height = 200
        Me.BorderStyle = System.Windows.Forms.BorderStyle.None
        ' Items are boxed Integers, so the value returned is an Integer even though FontSize is a
        ' Double.
        Me.Items.Add(8)
        Me.Items.Add(9)
        Me.Items.Add(10)
        Me.Items.Add(11)
        Me.Items.Add(12)
        Me.Items.Add(14)
        Me.Items.Add(16)
        Me.Items.Add(18)
        Me.Items.Add(20)
        Me.Items.Add(22)
        Me.Items.Add(24)
        Me.Items.Add(26)
        Me.Items.Add(28)
        Me.Items.Add(36)
        Me.Items.Add(48)
        Me.Items.Add(64)
        Me.Items.Add(72)
        Me.Items.Add(96)

        m_EditorService = editorService
    End Sub

    ''' <summary>
    ''' Closing on click lets the blocking DropDownControl call in EditValue return so the selection
    ''' can be read.
    ''' </summary>
    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        ' Close the DropDownEditor when the user selects a different size.
        m_EditorService.CloseDropDown()
        MyBase.OnClick(e)
    End Sub

End Class
