''' <summary>
''' The type of AppState.MultiCorder.
''' </summary>
Friend Class MultiCorderStatus

End Class
