' SinkRegistry's audio sinks: the device resources (the replay recorder's master audio sink)
' registered to receive the mix's audio (b adds, c removes, GetSinks lists).
Partial Friend Class SinkRegistry

    Private ReadOnly m_Sinks As New List(Of IDeviceResource)

    Public Sub b(ByVal sink As IDeviceResource)
        SyncLock m_Sinks
            m_Sinks.Add(sink)
        End SyncLock
    End Sub

    Public Sub c(ByVal sink As IDeviceResource)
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
