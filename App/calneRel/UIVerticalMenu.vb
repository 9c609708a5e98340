Namespace calneRel
''' <summary>
''' Owner-drawn list used as the side menu of the settings windows. Each item is drawn as its text,
''' after whatever image a subclass draws through OnDrawImage.
''' </summary>
Public Class UIVerticalMenu
    Inherits ListBox

    ''' <summary>
    ''' Left margin of an item's image and text.
    ''' </summary>
    Protected m_ImagePaddingX As Integer = 4

    Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
        If e.Index < 0 OrElse e.Index >= Items.Count Then Return
        Dim selected As Boolean = (e.State And DrawItemState.Selected) = DrawItemState.Selected
        Using b As New SolidBrush(If(selected, Color.White, BackColor))
            e.Graphics.FillRectangle(b, e.Bounds)
        End Using
        ' The subclass moves xoffset past the image it draws.
        Dim xoffset As Integer = m_ImagePaddingX
        OnDrawImage(e, xoffset)
        Dim textBounds As New Rectangle(e.Bounds.X + xoffset, e.Bounds.Y, e.Bounds.Width - xoffset, e.Bounds.Height)
        TextRenderer.DrawText(e.Graphics, Items(e.Index).ToString, Font, textBounds, If(selected, BackColor, Color.White), TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
    End Sub

    ''' <summary>
    ''' Draws nothing here; a subclass draws an item's image and adds its width to xoffset.
    ''' </summary>
    Protected Overridable Sub OnDrawImage(ByVal e As DrawItemEventArgs, ByRef xoffset As Integer)
    End Sub

End Class
End Namespace
