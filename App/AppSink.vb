''' <summary>
''' The type of AppState.Sink.
''' </summary>
Friend Class AppSink

End Class
