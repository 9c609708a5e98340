' SinkRegistry's frame sinks: the outputs a source's frames are handed to, each frame to all;
' ready once one is attached.
Partial Friend Class SinkRegistry

    Public Delegate Sub FrameSink(ByVal texture As calneRel.calneRelTexture, ByVal startTime As Long, ByVal endTime As Long)

    Private ReadOnly m_FrameSinks As New List(Of FrameSink)

    Public Sub Add(ByVal sink As FrameSink)
        SyncLock m_FrameSinks
            m_FrameSinks.Add(sink)
        End SyncLock
    End Sub

    Public Function IsReady() As Boolean
        SyncLock m_FrameSinks
            Return m_FrameSinks.Count > 0
        End SyncLock
    End Function

    Public Sub PresentFrame(ByVal texture As calneRel.calneRelTexture, ByVal startTime As Long, ByVal endTime As Long)
        Dim sinks As FrameSink()
        SyncLock m_FrameSinks
            sinks = m_FrameSinks.ToArray()
        End SyncLock
        For Each sink As FrameSink In sinks
            sink(texture, startTime, endTime)
        Next
    End Sub

End Class
