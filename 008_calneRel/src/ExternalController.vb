''' <summary>
''' The type of AppState.Theme.
''' </summary>
Friend Class ExternalController

End Class
