' The replay part of AppState.ProgramSound: the audio output the replay players play to, and the audio
' engine whose mixer hands the master and bus audio to its sinks.
Partial Friend Class ProgramAudio

    Friend ReadOnly AudioOutput As New AudioOutput()

    Friend ReadOnly Audio As New AudioEngine()

End Class

''' <summary>
''' The audio engine (AppState.ProgramSound.Audio) and its mixer.
''' </summary>
Friend Class AudioEngine
    Public ReadOnly Mixer As New AudioMixerOutputs()
    Public Levels As AudioLevels
End Class

''' <summary>
''' The mixer's outputs: master and buses, each with the sinks its audio goes to and its format
''' (48 kHz 32-bit float stereo). GetSinks is Nothing for an output not made yet.
''' </summary>
Friend Class AudioMixerOutputs

    Private ReadOnly m_Sinks As New Dictionary(Of calneRel.AudioChannelType, SinkRegistry) From {{calneRel.AudioChannelType.Master, New SinkRegistry()}}

    Public Function GetSinks(ByVal channel As calneRel.AudioChannelType) As SinkRegistry
        Dim sinks As SinkRegistry = Nothing
        m_Sinks.TryGetValue(channel, sinks)
        Return sinks
    End Function

    Public Function GetFormat(ByVal channel As calneRel.AudioChannelType) As AudioFormat
        Return New AudioFormat(48000, 32, 2, calneRel.AudioStreamSampleType.Float, calneRel.AudioStreamChannelLayout.Default)
    End Function

End Class
