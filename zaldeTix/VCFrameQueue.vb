' Part of the Media Foundation stand-ins (MFEncoder, MFDecoder): the frames a transform has made
' and not yet given out.

''' <summary>
''' A thread-safe queue of output frames, full at the given count. Frames still queued at Clear are
''' released.
''' </summary>
Friend Class VCFrameQueue
    Private m_MaxCount As Integer
    Private m_Queue As New Queue(Of VCFrame)

    Public Sub New(maxCount As Integer)
        m_MaxCount = maxCount
    End Sub

    Public ReadOnly Property IsFull As Boolean
        Get
            SyncLock m_Queue
                Return m_Queue.Count >= m_MaxCount
            End SyncLock
        End Get
    End Property

    Public Sub Enqueue(f As VCFrame)
        SyncLock m_Queue
            m_Queue.Enqueue(f)
        End SyncLock
    End Sub

    ''' <summary>
    ''' False when no frame waits; the caller releases the frame it gets.
    ''' </summary>
    Public Function Dequeue(ByRef f As VCFrame) As Boolean
        SyncLock m_Queue
            If m_Queue.Count = 0 Then Return False
            f = m_Queue.Dequeue()
            Return True
        End SyncLock
    End Function

    Public Sub Clear()
        SyncLock m_Queue
            While m_Queue.Count > 0
                m_Queue.Dequeue().Release()
            End While
        End SyncLock
    End Sub
End Class
