''' <summary>
''' Source with no playback; only StopVideo acts, calling StopPlayback.
''' </summary>
Friend Class EmptyVideoSource
    Inherits CallPanelBase

    Public Overrides Sub PauseVideo()
    End Sub
    Public Overrides Sub StartVideo()

    End Sub
    Public Overrides Sub StopVideo()
        Me.StopPlayback()
    End Sub

    Public Overrides Sub SetPosition(ByVal dMS As Long)

    End Sub
End Class
