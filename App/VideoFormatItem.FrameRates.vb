' VideoFormatItem's frame rates: the frame rates a replay session can record in, for the
' configuration's frame rate list.
Partial Friend Class VideoFormatItem

    ''' <summary>
    ''' The frame durations offered, fastest last: 25, 29.97, 30, 50, 59.94 and 60 frames a second.
    ''' </summary>
    Private Shared ReadOnly Durations As Integer() = {400000, 333667, 333333, 200000, 166833, 166666}

    ''' <summary>
    ''' The frame duration in 100 ns units, as the session stores it.
    ''' </summary>
    Public ReadOnly Property FrameRate As Integer
        Get
            Return CInt(Duration)
        End Get
    End Property

    Public ReadOnly Property FrameDuration As Integer
        Get
            Return CInt(Duration)
        End Get
    End Property

    Public Shared Function FromDuration(ByVal duration As Integer, ByVal interlaced As Boolean) As VideoFormatItem
        Return FromInterval(duration, interlaced)
    End Function

    ''' <summary>
    ''' Fills the combo with the rates (each progressive, and interlaced too where withInterlaced
    ''' is set and the rate is below 50) and selects frameRate.
    ''' </summary>
    Public Shared Sub FillComboBox(ByVal combo As ComboBox, ByVal frameRate As Integer, ByVal interlaced As Boolean, ByVal withInterlaced As Boolean)
        combo.Items.Clear()
        For Each duration As Integer In Durations
            combo.Items.Add(FromInterval(duration, False))
            If withInterlaced AndAlso duration > 200000 Then combo.Items.Add(FromInterval(duration, True))
        Next
        For i As Integer = 0 To combo.Items.Count - 1
            Dim item As VideoFormatItem = DirectCast(combo.Items(i), VideoFormatItem)
            If item.Duration = frameRate AndAlso item.Interlaced = interlaced Then combo.SelectedIndex = i
        Next
        If combo.SelectedIndex < 0 AndAlso combo.Items.Count > 0 Then combo.SelectedIndex = 0
    End Sub

End Class
