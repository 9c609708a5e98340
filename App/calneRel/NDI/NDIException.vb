' Defines an exception whose only state is the message passed to its constructor.
Namespace calneRel.NDI
Public Class NDIException
    Inherits Exception

    Public Sub New(message As String)
        MyBase.New(message)
    End Sub

End Class
End Namespace
