' Exception type that passes only a message to the base Exception.
Namespace calneRel.Twitter
Public Class OAuthException
    Inherits Exception

    Sub New(ByVal message As String)
        MyBase.New(message)

    End Sub
End Class
End Namespace
