''' <summary>
''' Exception that passes only a caller-supplied message to its base Exception.
''' </summary>
Friend Class SerialPortException
    Inherits System.Exception

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
End Class
