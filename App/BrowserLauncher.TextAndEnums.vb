''' <summary>
''' Small UI and text helpers that the shortcuts use.
''' </summary>
Partial Friend Class BrowserLauncher

    Private Shared ReadOnly HighlightColour As Color = Color.FromArgb(200, 120, 0)

    ''' <summary>
    ''' Lights a control (on) or returns it to the theme's button colour (off).
    ''' </summary>
    Friend Shared Sub Highlight(ByVal control As Control, ByVal highlight As Boolean)
        control.BackColor = If(highlight, HighlightColour, ButtonTheme.Current.FaceColour)
    End Sub

    ''' <summary>
    ''' The text cut to at most maxLength characters; Nothing gives "".
    ''' </summary>
    Friend Shared Function Truncate(ByVal text As String, ByVal maxLength As Integer) As String
        If text Is Nothing Then Return ""
        If text.Length <= maxLength Then Return text
        Return text.Substring(0, maxLength)
    End Function

    ''' <summary>
    ''' Fills a combo with the names of value's enum and selects the one whose number is selected.
    ''' </summary>
    Friend Shared Sub FillEnumComboBox(ByVal cbo As ComboBox, ByVal value As [Enum], ByVal selected As Integer)
        cbo.Items.Clear()
        For Each x As [Enum] In [Enum].GetValues(value.GetType)
            Dim index As Integer = cbo.Items.Add(x.ToString)
            If Convert.ToInt32(x) = selected Then cbo.SelectedIndex = index
        Next
    End Sub

    ''' <summary>
    ''' The member of defaultValue's enum named by text (case ignored), or defaultValue.
    ''' </summary>
    Friend Shared Function ParseEnum(ByVal text As String, ByVal defaultValue As [Enum]) As [Enum]
        Try
            Return CType([Enum].Parse(defaultValue.GetType, text, True), [Enum])
        Catch
            Return defaultValue
        End Try
    End Function

End Class
