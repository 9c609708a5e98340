Namespace calneRel
''' <summary>
''' StyledButton that opens its ContextMenuStrip below itself when clicked and ShowMenuOnClick is set.
''' </summary>
Public Class PresetButton
    Inherits StyledButton

    Public Property ShowMenuOnClick As Boolean

    ''' <summary>
    ''' Set by the designer beside the button's menu; nothing reads it here.
    ''' </summary>
    Public Property RightClicked As Boolean

    ''' <summary>
    ''' ShowMenuOnClick under the replay designer's name.
    ''' </summary>
    Public Property MenuOnClick As Boolean
        Get
            Return ShowMenuOnClick
        End Get
        Set(value As Boolean)
            ShowMenuOnClick = value
        End Set
    End Property

    ''' <summary>
    ''' Raised by a click on the arrow at the button's right edge (the last 16 pixels).
    ''' </summary>
    Public Event ButtonClick As EventHandler

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        If e.Button = MouseButtons.Left AndAlso e.X >= Width - 16 Then RaiseEvent ButtonClick(Me, EventArgs.Empty)
    End Sub

    Protected Overrides Sub OnClick(ByVal e As EventArgs)
        MyBase.OnClick(e)
        If ShowMenuOnClick AndAlso ContextMenuStrip IsNot Nothing Then
            ContextMenuStrip.Show(Me, 0, Height)
        End If
    End Sub

End Class
End Namespace
