Friend Class VlcEventArgs(Of T)
    Inherits EventArgs

    ''' <summary>
    ''' Public fields let handlers replace Value and mark the event handled.
    ''' </summary>
    Public Value As T
    Public Handled As Boolean
End Class
