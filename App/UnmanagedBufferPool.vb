' Delays frames through a pool of fixed-size unmanaged buffers. Recycle copies each incoming
' surface into a pooled buffer and, once the pool has filled, hands back an older copy. The
' BufferCount setter allocates or retires buffers. Retired buffers are freed at the next Recycle
' or on Dispose. Every change to the lists and queues happens under a lock on frmList.
Imports System.Runtime.InteropServices

Friend Class UnmanagedBufferPool
    Implements IDisposable

    Private bfsList As New List(Of IntPtr)
    Private queue As New Queue(Of IntPtr)
    Private queueCache As New Queue(Of IntPtr)
    Private bitmapSize As Integer
    Private frmList As New LockObject
    Private flushList As New List(Of IntPtr)
    Private disposedValue As Boolean

    Sub New(bitmapSize As Integer)
        Me.bitmapSize = bitmapSize
    End Sub

    Public Function Recycle(ByVal D3DSurface As IntPtr) As IntPtr
        ' With no buffers, frames pass through unchanged and no lock is taken.
        If bfsList.Count = 0 Then
            Return D3DSurface
        End If
        SyncLock frmList
            Dim ret As IntPtr


            ' Frees buffers that the BufferCount setter retired.
            If flushList.Count > 0 Then
                For Each bfs In flushList
                    Marshal.FreeHGlobal(bfs)
                Next
                flushList.Clear()

            End If

            If queueCache.Count > 0 Then

                ret = queueCache.Dequeue
                ' Copies bitmapSize bytes, so the surface must hold at least that many.
                NativeMethods.RtlMoveMemory(ret, D3DSurface, CUInt(bitmapSize))
                queue.Enqueue(ret)
                ' With 3 buffers, calls 1 and 2 return their input, call 3 returns the copy from
                ' call 1, and call 4 returns the copy from call 2. The returned buffer goes back
                ' to the cache and is overwritten on the next call.
                If queueCache.Count = 0 Then
                    Dim destBuff = queue.Dequeue
                    queueCache.Enqueue(destBuff)
                    Return destBuff
                Else
                    Return D3DSurface
                End If


            Else

                Return D3DSurface
            End If

        End SyncLock


    End Function


    Public ReadOnly Property TotalBytes As Long
        Get

            ' Widened to Long before multiplying so a large pool cannot overflow Integer.
            Dim size As Long = bitmapSize
            size *= bfsList.Count
            Return size
        End Get
    End Property


    Public Property BufferCount As Integer
        Get
            Return bfsList.Count
        End Get
        Set(value As Integer)
            If value = bfsList.Count Then
                Exit Property
            End If

            SyncLock frmList
                If value > bfsList.Count Then


                    Do Until bfsList.Count >= value

                        bfsList.Add(Marshal.AllocHGlobal(bitmapSize))

                    Loop
                ElseIf value < bfsList.Count Then
                    Do Until bfsList.Count <= value
                        ' Buffers are retired from the front of the list.
                        Dim bfs = bfsList(0)
                        flushList.Add(bfs)
                        bfsList.RemoveAt(0)

                    Loop
                End If
                ' Any resize drops queued frames and refills the cache with every buffer, so the
                ' delay starts over.
                queue.Clear()
                queueCache.Clear()
                For Each bfs In bfsList
                    queueCache.Enqueue(bfs)
                Next

            End SyncLock
        End Set

    End Property


#Region "IDisposable Support"

    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            SyncLock frmList
                queueCache.Clear()
                queue.Clear()

                For Each bfs In bfsList

                    Marshal.FreeHGlobal(bfs)

                Next
                For Each bfs In flushList

                    Marshal.FreeHGlobal(bfs)

                Next
                bfsList.Clear()
                flushList.Clear()
            End SyncLock
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region


End Class
