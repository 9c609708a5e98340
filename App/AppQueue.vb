''' <summary>
''' The type of AppState.Queue.
''' </summary>
Friend Class AppQueue

End Class
