''' <summary>
''' Where a source's raw stream data goes: every handler of DataWritten gets each block written,
''' with its timestamp (100 ns units).
''' </summary>
Friend Class SinkRegistry

    Public Event DataWritten(ByVal data As IntPtr, ByVal length As Integer, ByVal timestamp As Long)

    Public Sub Write(ByVal data As IntPtr, ByVal length As Integer, ByVal timestamp As Long)
        RaiseEvent DataWritten(data, length, timestamp)
    End Sub

End Class
