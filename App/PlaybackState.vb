''' <summary>
''' Integer playback states; no member has the value 2.
''' </summary>
Friend Enum PlaybackState As Integer
    Idle = 0
    Active = 1
    Paused = 3
    Stopped = 4
End Enum
