' VideoShader2's camera settings: each replay camera's colour settings, loaded from and saved to
' the session (AppState.ShaderSettings.ReadSettings/WriteSettings). Over the memory renderer the draws take no part in them.
Partial Friend Class VideoShader2

    ''' <summary>
    ''' The settings as the XML node's attributes held them.
    ''' </summary>
    Friend ReadOnly Settings As New Dictionary(Of String, String)

    ''' <summary>
    ''' Set where the host draws in full range (AppState.Host.IsFullRange).
    ''' </summary>
    Friend IsFullRange As Boolean

    ''' <summary>
    ''' Set on the replay cameras' shaders: their settings are saved with the session.
    ''' </summary>
    Friend SavedWithSession As Boolean

    ''' <summary>
    ''' The effect the shader draws with; the replay shaders of one session share one.
    ''' </summary>
    Friend SharedEffect As Object = New Object()

End Class
