''' <summary>
''' The type of AppState.Profile.
''' </summary>
Friend Class DataSourceCollection

End Class
