' Draws its own word-wrapped text with TextRenderer inside the client area, shrunk by Padding.
' Setting Text or TextAlign repaints only when the value really changes. OnPaint takes the padded
' rectangle from DeflateRect and gets the flags through GetTextFormatFlags. GetTextFormatFlags is
' overridable within the assembly, and its base version maps TextAlign to TextFormatFlags.
Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Namespace calneRel
Public Class UILabel2
    Inherits Control


    Public Sub New()

        ' Double buffering with all painting done in WM_PAINT by this code avoids flicker.
        ' ResizeRedraw repaints the whole control on resize so the aligned text is laid out again.
        ' The control never takes focus.
        SetStyle(ControlStyles.DoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
        SetStyle(ControlStyles.ResizeRedraw, True)
        SetStyle(ControlStyles.Selectable, False)

    End Sub


    Private _textAlign As ContentAlignment = ContentAlignment.TopLeft
    ''' <summary>
    ''' ContentAlignment value 1 is TopLeft, which matches the field's initial value.
    ''' </summary>
    <DefaultValue(1), Localizable(True)> _
    Public Overridable Property TextAlign() As ContentAlignment
        Get
            Return _textAlign
        End Get
        Set(value As ContentAlignment)
            If _textAlign <> value Then
                _textAlign = value
                Invalidate()
            End If
        End Set
    End Property

    Public Overrides Property Text As String
        Get
            Return MyBase.Text
        End Get
        Set(value As String)
            If MyBase.Text <> value Then
                MyBase.Text = value
                Invalidate()
            End If
        End Set
    End Property

    Private Function GetPaddingSize() As Size
        ' SizeFromClientSize of an empty size yields just the non-client border, so this is
        ' padding plus border.
        Return Padding.Size + SizeFromClientSize(Size.Empty)
    End Function

    Private Function CreateTextFormatFlags(ByVal align As ContentAlignment) As TextFormatFlags
        ' Left and Top are zero-valued flags, so left or top alignment needs no bit. For example,
        ' MiddleRight gives WordBreak, TextBoxControl, Right and VerticalCenter.
        Dim at As TextFormatFlags = TextFormatFlags.WordBreak Or TextFormatFlags.TextBoxControl
        If align = ContentAlignment.BottomRight OrElse align = ContentAlignment.MiddleRight OrElse align = ContentAlignment.TopRight Then
            at = at Or TextFormatFlags.Right
        End If
        If align = ContentAlignment.TopCenter OrElse align = ContentAlignment.MiddleCenter OrElse align = ContentAlignment.BottomCenter Then
            at = at Or TextFormatFlags.HorizontalCenter
        End If
        If align = ContentAlignment.TopCenter OrElse align = ContentAlignment.TopLeft OrElse align = ContentAlignment.TopRight Then
            at = at Or TextFormatFlags.Top
        ElseIf align = ContentAlignment.BottomCenter OrElse align = ContentAlignment.BottomLeft OrElse align = ContentAlignment.BottomRight Then
            at = at Or TextFormatFlags.Bottom
        End If
        If align = ContentAlignment.MiddleCenter OrElse align = ContentAlignment.MiddleLeft OrElse align = ContentAlignment.MiddleRight Then
            at = at Or TextFormatFlags.VerticalCenter
        End If
        If RightToLeft = RightToLeft.Yes Then
            at = at Or TextFormatFlags.RightToLeft
        End If
        ' Shows '&' literally instead of treating it as a mnemonic prefix.
        at = at Or TextFormatFlags.NoPrefix
        Return at
    End Function

    Private Function GetCurrentTextFormatFlags() As TextFormatFlags
        Return GetTextFormatFlags(Size - GetPaddingSize())
    End Function


    ''' <summary>
    ''' The base version ignores the size argument and derives flags from TextAlign alone.
    ''' </summary>
    Friend Overridable Function GetTextFormatFlags(ByVal a As Size) As TextFormatFlags
        Return CreateTextFormatFlags(TextAlign)
    End Function

    ''' <summary>
    ''' The rectangle is a structure passed by value, so the caller's copy is unchanged. For
    ''' example, a 100x40 client with 5 pixels of padding on every side becomes (5,5,90,30).
    ''' </summary>
    Private Function DeflateRect(r As Rectangle, Padding As Padding) As Rectangle
        r.X += Padding.Left
        r.Y += Padding.Top
        r.Width -= Padding.Horizontal
        r.Height -= Padding.Vertical
        Return r
    End Function


    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)


        Dim rectclient As Rectangle = DeflateRect(ClientRectangle, Padding)
        Dim flags As TextFormatFlags = GetCurrentTextFormatFlags()
        TextRenderer.DrawText(e.Graphics, Text, Font, rectclient, ForeColor, flags)
    End Sub

    ''' <summary>
    ''' Only defers to the base class; ResizeRedraw already triggers the repaint.
    ''' </summary>
    Protected Overrides Sub OnResize(e As EventArgs)
        MyBase.OnResize(e)
    End Sub

End Class
End Namespace
