''' <summary>
''' Channel writer whose Write override is empty, so every buffer passed to it is discarded.
''' </summary>
Friend Class FileChannelWriter
    Inherits ChannelWriter

    Public Sub New(name As String, input As InputSource)
        MyBase.New(name, input, 0, 2, Nothing, 0)
    End Sub

    Public Overrides Sub Write(buffer As IntPtr, bufferLen As Integer)
    End Sub

End Class
