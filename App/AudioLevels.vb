''' <summary>
''' The levels of the audio buses: one entry per bus (AudioChannelType order), each with the peak
''' of its left and right channel (0 to 1) over the last block.
''' </summary>
Friend Class AudioLevels
    Public Channels As ChannelLevels()
End Class

''' <summary>
''' The peaks of one bus, left (0) and right (1).
''' </summary>
Friend Class ChannelLevels
    Public ReadOnly Peak As Single() = New Single(1) {}
End Class

''' <summary>
''' The program output's state: its sound.
''' </summary>
Friend Class OutputState
    Public ReadOnly Audio As New OutputAudio
End Class

''' <summary>
''' The program output's sound: CallSource is the bus (0 master, 1 headphones, 2 to 8 buses A to G)
''' sent to the calls.
''' </summary>
Friend Class OutputAudio
    Public CallSource As Integer

    Public Sub SetCallSource(ByVal index As Integer)
        CallSource = index
    End Sub
End Class
