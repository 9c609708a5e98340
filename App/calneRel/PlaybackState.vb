' Playback states; Completed is 0, so an unset PlaybackState variable reads as Completed.
Namespace calneRel
Public Enum PlaybackState
    Completed = 0
    Paused = 1
    Running = 2

End Enum


End Namespace
