''' <summary>
''' The type of AppState.Router.
''' </summary>
Friend Class AppRouter

End Class
