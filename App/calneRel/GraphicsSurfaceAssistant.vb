' Declares event data for a login, made of a URL, a title and a completion flag, plus an exception
' type that carries only a message.
Namespace calneRel

    Public Class GenericLoginEventArgs
        Inherits EventArgs

        Public URL As String
        Public Title As String
        Public Completed As Boolean

    End Class

    Public Class GFXEException
        Inherits Exception

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

    End Class

End Namespace
