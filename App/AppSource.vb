''' <summary>
''' The type of AppState.Source.
''' </summary>
Friend Class AppSource

End Class
