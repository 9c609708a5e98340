' The rest of ReplayChannel: stopping everything it plays.
Partial Friend Class ReplayChannel

    ''' <summary>
    ''' Stops playback and the events playing (and their music).
    ''' </summary>
    Public Sub StopAll()
        Me.Play()
        Me.ResetRenderer(False)
    End Sub

End Class
