' The replay part of AppState.MultiCorder: whether the recorder of several cameras is running, which
' the replay may not record beside.
Partial Friend Class MultiCorderStatus

    Public Property IsRunning As Boolean

End Class
