''' <summary>
''' The type of AppState.Monitor.
''' </summary>
Friend Class AppMonitor

End Class
