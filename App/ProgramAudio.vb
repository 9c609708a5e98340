''' <summary>
''' The type of AppState.ProgramSound.
''' </summary>
Friend Class ProgramAudio

    ''' <summary>
    ''' The audio channel new inputs' audio goes to.
    ''' </summary>
    Public ChannelType As AudioChannelType = AudioChannelType.Master

    ''' <summary>
    ''' The program output's sound: which bus the calls are sent.
    ''' </summary>
    Friend ReadOnly Output As New OutputState

    ''' <summary>
    ''' Time since the last notification sound.
    ''' </summary>
    Friend ReadOnly DotTimer As New Stopwatch

    Friend Sub RestartDotTimer()
        DotTimer.Restart()
    End Sub

End Class
