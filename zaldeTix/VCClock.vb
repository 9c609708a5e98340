Imports System.Threading

''' <summary>
''' A presentation clock in 100 ns units. Start sets the current time to the given timestamp,
''' after which time runs at Rate against the system's stopwatch.
''' </summary>
Public Class VCClock
    Public Rate As Single = 1.0F

    Private m_Lock As New Object
    Private m_Running As Boolean
    Private m_StartTime As Long
    Private m_Watch As New Stopwatch

    ''' <summary>
    ''' A timestamp more than 2.5 s ahead is a jump in the stream, not a wait.
    ''' </summary>
    Private Const MAX_WAIT As Long = 25000000

    Public ReadOnly Property Running As Boolean
        Get
            Return m_Running
        End Get
    End Property

    Public Sub Start(ts As Long)
        SyncLock m_Lock
            m_StartTime = ts
            m_Watch.Restart()
            m_Running = True
        End SyncLock
    End Sub

    Public Sub [Stop]()
        SyncLock m_Lock
            m_Running = False
            m_Watch.Stop()
        End SyncLock
    End Sub

    Public ReadOnly Property Time As Long
        Get
            SyncLock m_Lock
                Return m_StartTime + CLng(m_Watch.Elapsed.Ticks * Rate)
            End SyncLock
        End Get
    End Property

    ''' <summary>
    ''' Returns when the clock reaches ts, at once when it is already past or the clock is stopped.
    ''' The clock is read again in short steps, so a restart or stop is followed.
    ''' </summary>
    Public Sub WaitForTime(ts As Long)
        Do
            If Not m_Running Then Return
            Dim d As Long = ts - Time
            If d <= 0 Or d > MAX_WAIT Then Return
            Thread.Sleep(CInt(Math.Max(1, Math.Min(d \ 10000, 10))))
        Loop
    End Sub
End Class
