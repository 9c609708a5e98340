''' <summary>
''' The type of AppState.Probe.
''' </summary>
Friend Class AppProbe

End Class
