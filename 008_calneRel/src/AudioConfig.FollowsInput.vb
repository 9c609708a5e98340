' The replay part of AudioConfig.
Partial Public Class AudioConfig

    ''' <summary>
    ''' Set on a player whose audio follows its input's audio settings (volume, mute, buses).
    ''' </summary>
    Friend c As Boolean

End Class
