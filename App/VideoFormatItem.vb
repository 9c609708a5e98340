''' <summary>
''' A frame rate: the duration of one frame in 100 ns units, and whether the frames are interlaced.
''' </summary>
Friend Class VideoFormatItem

    Public ReadOnly Duration As Long
    Public ReadOnly Interlaced As Boolean

    Private Sub New(ByVal duration As Long, ByVal interlaced As Boolean)
        Me.Duration = duration
        Me.Interlaced = interlaced
    End Sub

    ''' <summary>
    ''' The rate whose frames last interval (100 ns units): 400000 is 25 frames a second.
    ''' </summary>
    Public Shared Function FromInterval(ByVal interval As Long, ByVal interlaced As Boolean) As VideoFormatItem
        Return New VideoFormatItem(interval, interlaced)
    End Function

    ''' <summary>
    ''' Frames a second, two decimals, "i" after an interlaced rate: "25.00", "29.97i".
    ''' </summary>
    Public Overrides Function ToString() As String
        If Duration <= 0 Then Return "0"
        Return (10000000.0 / Duration).ToString("0.00", Globalization.CultureInfo.InvariantCulture) & If(Interlaced, "i", "")
    End Function

End Class
