Namespace My
    ''' <summary>
    ''' The settings the calls use: the audio engine's rate and the server the
    ''' calls' short links and server list come from.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings

        ''' <summary>
        ''' The audio engine's settings.
        ''' </summary>
        Public Shared ReadOnly Audio As New AudioSettings

        ''' <summary>
        ''' The call server (short links, TURN/STUN list) with its scheme: VideoCall's own, or the
        ''' run's app setting "CallServer.BaseAddress".
        ''' </summary>
        Public Property CallServerHost As String = AppHost.ServiceAddress("CallServer", VideoCall.DefaultServer)

    End Class

    Friend Class AudioSettings
        Public SampleRate As Integer = 48000
    End Class
End Namespace
