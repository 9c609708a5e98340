' SinkRegistry's audio sinks: the device resources (the replay recorder's master audio sink)
' registered to receive the mix's audio (AddSink adds, RemoveSink removes, GetSinks lists).
Partial Friend Class SinkRegistry

    Private ReadOnly m_Sinks As New List(Of IDeviceResource)

    Public Sub AddSink(ByVal sink As IDeviceResource)
        SyncLock m_Sinks
            m_Sinks.Add(sink)
        End SyncLock
    End Sub

    Public Sub RemoveSink(ByVal sink As IDeviceResource)
        SyncLock m_Sinks
            m_Sinks.Remove(sink)
        End SyncLock
    End Sub

    Public Function GetSinks() As IDeviceResource()
        SyncLock m_Sinks
            Return m_Sinks.ToArray()
        End SyncLock
    End Function

End Class
