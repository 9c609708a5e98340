' Exception type that only passes its message to the base Exception.
Namespace calneRel
    Public Class AACEncoderException
        Inherits Exception

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

    End Class
End Namespace
