''' <summary>
''' Helpers the mix input uses: filling a source combo and the per-frame step of a transition.
''' </summary>
Partial Friend Class BrowserLauncher

    ''' <summary>
    ''' 100 ns ticks as microseconds.
    ''' </summary>
    Public Shared Function TicksToMicroseconds(ByVal ticks As Long) As Long
        Return ticks \ 10
    End Function

    ''' <summary>
    ''' Fills the combo with "no source" (titled fallback) and every input but owner (unless
    ''' includeOwner), and selects the entry of selected.
    ''' </summary>
    Public Shared Sub FillSourceCombo(ByVal combo As ComboBox, ByVal owner As CallPanelBase, ByVal selected As CallPanelBase, ByVal includeOwner As Boolean, ByVal fallback As String)
        If combo Is Nothing Then Return
        combo.BeginUpdate()
        Try
            combo.Items.Clear()
            Dim none As New SourceDisplay With {.FallbackTitle = fallback}
            combo.Items.Add(none)
            combo.SelectedItem = none
            If AppState.Channels Is Nothing Then Return
            For Each input As CallPanelBase In AppState.Channels.Inputs
                If input Is owner AndAlso Not includeOwner Then Continue For
                Dim item As New SourceDisplay With {.Source = input}
                combo.Items.Add(item)
                If input Is selected Then combo.SelectedItem = item
            Next
        Finally
            combo.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' How far (of 255) a transition of duration ms moves each frame of the format.
    ''' </summary>
    Public Shared Function OpacityStepPerFrame(ByVal duration As Integer, ByVal format As VideoFormatItem) As Single
        Return CSng(255 * (format.Duration / TimeSpan.TicksPerMillisecond) / duration)
    End Function

End Class
