''' <summary>
''' The type of AppState.Controller.
''' </summary>
Friend Class ExternalController

End Class
