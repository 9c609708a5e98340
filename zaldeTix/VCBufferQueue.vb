''' <summary>
''' A thread-safe queue that notes when each item went in, against the given stopwatch. Latency is
''' how long the oldest queued item has waited, in milliseconds (0 when empty).
''' </summary>
Public Class VCBufferQueue(Of T)
    Private m_Clock As Stopwatch
    Private m_Queue As New Queue(Of KeyValuePair(Of Long, T))

    Public Sub New(clock As Stopwatch)
        m_Clock = clock
    End Sub

    Public Sub Enqueue(item As T)
        SyncLock m_Queue
            m_Queue.Enqueue(New KeyValuePair(Of Long, T)(m_Clock.ElapsedMilliseconds, item))
        End SyncLock
    End Sub

    ''' <summary>
    ''' An empty queue gives Nothing.
    ''' </summary>
    Public Function Dequeue() As T
        SyncLock m_Queue
            If m_Queue.Count = 0 Then Return Nothing
            Return m_Queue.Dequeue().Value
        End SyncLock
    End Function

    Public ReadOnly Property Count As Integer
        Get
            SyncLock m_Queue
                Return m_Queue.Count
            End SyncLock
        End Get
    End Property

    Public Sub Clear()
        SyncLock m_Queue
            m_Queue.Clear()
        End SyncLock
    End Sub

    Public ReadOnly Property Latency As Long
        Get
            SyncLock m_Queue
                If m_Queue.Count = 0 Then Return 0
                Return m_Clock.ElapsedMilliseconds - m_Queue.Peek().Key
            End SyncLock
        End Get
    End Property
End Class
