''' <summary>
''' How IAudioStream.Initialize opens the audio endpoint: shared with the system mixer, or alone.
''' </summary>
Friend Enum AudioShareMode As Integer
    [Shared] = 0
    Exclusive = 1
End Enum
