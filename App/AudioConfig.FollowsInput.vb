' Whether a player's audio follows its input's audio settings.
Partial Public Class AudioConfig

    ''' <summary>
    ''' Set on a player whose audio follows its input's audio settings (volume, mute, buses).
    ''' </summary>
    Friend FollowsInput As Boolean

End Class
