' Exception that carries only a message, thrown when a design property value is rejected.
Option Strict On
Option Explicit On
Class DesignException
    Inherits Exception
    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
End Class
