''' <summary>
''' The type of AppState.Root.
''' </summary>
Friend Class AppRoot

End Class
