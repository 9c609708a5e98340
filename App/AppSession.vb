''' <summary>
''' The type of AppState.Session.
''' </summary>
Friend Class AppSession

End Class
