' Exception type that carries only a message, passed to the base Exception.
Namespace calneRel
Public Class FlashException
    Inherits Exception

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

End Class
End Namespace
