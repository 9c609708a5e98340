''' <summary>
''' The type of AppState.Dispatcher.
''' </summary>
Friend Class MultiCorderStatus

End Class
