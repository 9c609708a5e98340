' AudioStream's playback: the speed it plays at and its pause.
Partial Public Class AudioStream

    ''' <summary>
    ''' The playback speed, 1 for normal; the replay channels set their play speed.
    ''' </summary>
    Friend Speed As Double = 1

    Friend Paused As Boolean = True

    ''' <summary>
    ''' Pauses the stream; what is queued stays.
    ''' </summary>
    Friend Overridable Sub Pause()
        Paused = True
    End Sub

End Class
