' Shared helpers: milliseconds and 100 ns ticks, and the button states the
' replay panel shows.
Partial Friend Class BrowserLauncher

    ''' <summary>
    ''' Milliseconds to 100 ns ticks.
    ''' </summary>
    Friend Shared Function MillisecondsToTicks(ByVal milliseconds As Long) As Long
        Return milliseconds * 10000
    End Function

    ''' <summary>
    ''' 100 ns ticks to whole milliseconds.
    ''' </summary>
    Friend Shared Function TicksToMilliseconds(ByVal ticks As Long) As Long
        Return ticks \ 10000
    End Function

    ''' <summary>
    ''' A toggle button on (highlighted) or off.
    ''' </summary>
    Friend Shared Sub SetActiveState(ByVal button As Control, ByVal active As Boolean)
        Highlight(button, active)
    End Sub

    Friend Shared Sub SetButtonState(ByVal button As Control, ByVal checked As Boolean, ByVal blink As Boolean)
        SetCheckState(button, checked, blink)
    End Sub

    ''' <summary>
    ''' A checked button (recording, marking, live) in red while on; blink is not drawn here.
    ''' </summary>
    Friend Shared Sub SetCheckState(ByVal button As Control, ByVal checked As Boolean, ByVal blink As Boolean)
        button.BackColor = If(checked, Color.FromArgb(180, 20, 20), ButtonTheme.Current.FaceColour)
    End Sub

    ''' <summary>
    ''' A button in the colour while highlighted, in the theme's face colour otherwise.
    ''' </summary>
    Friend Shared Sub SetHighlight(ByVal button As Control, ByVal highlight As Boolean, ByVal colour As Color)
        button.BackColor = If(highlight, colour, ButtonTheme.Current.FaceColour)
    End Sub

    ''' <summary>
    ''' A split button showing a check mark (the events playing) before its text.
    ''' </summary>
    Friend Shared Sub SetShowCheck(ByVal button As ActionButton2, ByVal check As Boolean)
        Dim text As String = button.Text.TrimStart(ChrW(&H2713), " "c)
        button.Text = If(check, ChrW(&H2713) & " " & text, text)
    End Sub

    Friend Shared Function ToTicks(ByVal milliseconds As Long) As Long
        Return MillisecondsToTicks(milliseconds)
    End Function

    ''' <summary>
    ''' A number written with a point as decimal separator, whatever the culture.
    ''' </summary>
    Friend Shared Function TryParseDouble(ByVal text As String, ByRef value As Double) As Boolean
        Return Double.TryParse(text, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, value)
    End Function

End Class
