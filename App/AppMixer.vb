''' <summary>
''' The type of AppState.Mixer.
''' </summary>
Friend Class AppMixer

End Class
