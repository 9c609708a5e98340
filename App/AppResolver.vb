''' <summary>
''' The type of AppState.Resolver.
''' </summary>
Friend Class AppResolver

End Class
