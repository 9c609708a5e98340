' Sends caller-supplied byte buffers over an SRT socket from one worker thread. Write copies each
' buffer into a VCData and queues it, and ProcFunc drains the queue whenever it is signalled. A
' failed send ends the thread; after that, IsConnected reports false and Write discards data.
Imports System.Threading

Public Class SRTSend
    Inherits SRTBase

    Private WithEvents m_Thread As VCThread
    Private m_Queue As Queue(Of VCData)

    ''' <summary>
    ''' Once this many buffers are pending, Write drops new data without error.
    ''' </summary>
    Private Const MAX_QUEUE_COUNT As Integer = 65536

    Public Sub New(sck As Integer)
        MyBase.New(sck)

        m_Queue = New Queue(Of VCData)
        m_Thread = New VCThread()
        m_Thread.StartThread(New ThreadStart(AddressOf ProcFunc), Nothing)
    End Sub

    ''' <summary>
    ''' Sends queued items until the queue is empty. A send returning 0 or less starts the thread's
    ''' exit and stops the loop.
    ''' </summary>
    Protected Sub ProcFunc()
        m_Thread.WaitForData()

        While True
            Dim d As VCData = Nothing
            SyncLock m_Queue
                If m_Queue.Count > 0 Then d = m_Queue.Dequeue
            End SyncLock
            If d IsNot Nothing Then
                If Send(d.Data, d.DataLength) > 0 Then
                    Continue While
                End If
                m_Thread.BeginThreadExit()
            End If
            Exit While
        End While

    End Sub

    Public Overrides Function IsConnected() As Boolean
        Return Not m_Thread.IsThreadExited
    End Function

    ''' <summary>
    ''' The bytes are copied before queueing, so the caller may reuse buf as soon as Write returns.
    ''' </summary>
    Public Sub Write(buf() As Byte, len As Integer)
        If Not m_Thread.IsThreadExited Then
            If m_Queue.Count < MAX_QUEUE_COUNT Then
                Dim d As VCData = New VCData(len)
                System.Buffer.BlockCopy(buf, 0, d.Data, d.DataOffset, d.DataLength)
                SyncLock m_Queue
                    m_Queue.Enqueue(d)
                End SyncLock

                m_Thread.SetDataReady()
            End If
        End If
    End Sub

    Protected Overrides Sub DisposeInternal()
        MyBase.DisposeInternal()
        If m_Thread IsNot Nothing Then m_Thread.Dispose() : m_Thread = Nothing
    End Sub

    Private Sub m_Thread_ThreadException(sender As Object, e As VCExceptionEventArgs) Handles m_Thread.ThreadException
        OnThreadException(e.Exception, "SRTSend.Thread")
    End Sub
End Class
