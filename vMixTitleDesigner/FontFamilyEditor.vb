Option Strict On
Option Explicit On

''' <summary>
''' Drop-down editor for FontName that lists installed families, each drawn in its own typeface. The
''' list is built once per editor instance.
''' </summary>
Public Class FontFamilyEditor
    Inherits System.Drawing.Design.FontNameEditor
    Private m_FontNames() As System.Drawing.Font
    Public Sub New()
        ' Initialize the font names here based on what's installed
        Dim fontNames As New Generic.List(Of System.Drawing.Font)
        Using installedFonts As New System.Drawing.Text.InstalledFontCollection()

            For Each fontFamily As System.Drawing.FontFamily In installedFonts.Families
                ' Families that cannot be created as a Font are left out rather than failing the
                ' whole editor.
                Try
                    Dim fntStyle As System.Drawing.FontStyle = System.Drawing.FontStyle.Regular
                    ' Creating a Font in a style the family lacks throws, so Bold and then Italic
                    ' are tried when Regular is missing.
                    If Not fontFamily.IsStyleAvailable(fntStyle) Then
                        If fontFamily.IsStyleAvailable(System.Drawing.FontStyle.Bold) Then
                            fntStyle = System.Drawing.FontStyle.Bold
                        ElseIf fontFamily.IsStyleAvailable(System.Drawing.FontStyle.Italic) Then
                            fntStyle = System.Drawing.FontStyle.Italic
                        End If
                    End If

                    ' A fixed 14 pixel size keeps each sample inside the 18 pixel item height.
                    Dim font As New System.Drawing.Font(fontFamily, 14.0F, _
                        fntStyle, System.Drawing.GraphicsUnit.Pixel)
                    fontNames.Add(font)
                Catch ex As Exception
                End Try
            Next

        End Using

        ' Put in an array for custom dropdowns
        m_FontNames = fontNames.ToArray()
    End Sub

    ''' <summary>
    ''' The current font name is preselected. DropDownControl blocks until the list closes, and then
    ''' the selected name is returned.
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
                Using fontFamilyDropdown As New FontFamilyDropdown(edSvc, m_FontNames)
                    ' Use the existing font as the seleced item
                    fontFamilyDropdown.SelectedItem = value

                    ' Show the control
                    edSvc.DropDownControl(fontFamilyDropdown)

                    ' Return the value 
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

''' <summary>
''' Owner-drawn list of font names. m_Fonts supplies the Font used to draw each name.
''' </summary>
Public Class FontFamilyDropdown
    Inherits System.Windows.Forms.ListBox
    Private m_EditorService As System.Windows.Forms.Design.IWindowsFormsEditorService
    Private m_Fonts() As System.Drawing.Font
    Public Sub New(ByVal editorService As System.Windows.Forms.Design.IWindowsFormsEditorService, ByVal fonts() As System.Drawing.Font)
        Me.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        MyBase.ItemHeight = 18
        ' ListBox has a poor border style, fix it here.
        Me.Height = 200
        Me.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DisplayMember = "Name"
        m_Fonts = fonts
        For Each font As System.Drawing.Font In m_Fonts
            Me.Items.Add(font.Name)
        Next
        m_EditorService = editorService
    End Sub

    Protected Overrides Sub OnDrawItem(ByVal e As System.Windows.Forms.DrawItemEventArgs)
        ' Draw the background of the ListBox control for each item.
        e.DrawBackground()

        ' True when the Selected flag is set, the same as (e.State And Selected) <> 0.
        If e.State = (e.State Or DrawItemState.Selected) Then
            e.DrawFocusRectangle()
        End If

        ' Draw the current item text based on the current Font 
        ' and the custom brush settings.
        If Me.Items.Count > 0 Then
            Dim fontName As String = CStr(Me.Items.Item(e.Index))
            ' Each item draw scans the font array by family name. If two fonts share a name, the
            ' first one is used.
            For Each font As System.Drawing.Font In m_Fonts
                If font.Name = fontName Then
                    e.Graphics.DrawString(font.Name, font, System.Drawing.Brushes.Black, e.Bounds.X, e.Bounds.Y)
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Any click closes the list, including a click on the item that is already selected. The
    ''' selection is already updated, so EditValue reads it once DropDownControl returns.
    ''' </summary>
    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        ' Close the DropDownEditor when the user selects a different font.
        m_EditorService.CloseDropDown()
        MyBase.OnClick(e)
    End Sub

End Class
