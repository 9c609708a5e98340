''' <summary>
''' An input's audio stream, held by the audio settings: its format, play speed and pause.
''' </summary>
Public Class AudioStream

    Friend Format As AudioFormat

End Class
