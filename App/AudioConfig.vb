''' <summary>
''' The audio configuration the audio settings edit: the sample rate, and whether a player follows its input.
''' </summary>
Public Class AudioConfig

    ''' <summary>
    ''' Samples a second of the program's audio.
    ''' </summary>
    Public SampleRate As Integer = 48000

End Class
