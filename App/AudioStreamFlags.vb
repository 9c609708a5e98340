''' <summary>
''' Flags passed to IAudioStream.Initialize; the program passes none of its own.
''' </summary>
<Flags()>
Friend Enum AudioStreamFlags As Integer
    None = 0
End Enum
