' Defines an AVI block record (a Long position and an Integer length) and an exception that
' carries only a message.
Namespace calneRel.vMixVideoCodec

    Public Structure AVIBlock
        Public Position As Long
        Public Length As Integer

        Public Sub New(ByVal pos As Long, ByVal len As Integer)
            Position = pos
            Length = len
        End Sub
    End Structure

    Public Class AVIException
        Inherits Exception
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class
End Namespace
