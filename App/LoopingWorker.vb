Imports System.Threading

''' <summary>
''' A worker thread that calls its delegate over and over until disposed (the replay decoder loop).
''' An exception from the delegate is reported through ExceptionThrown and the loop goes on.
''' </summary>
Friend Class LoopingWorker
    Implements IDisposable

    Public Delegate Sub ExceptionHandler(ByVal sender As Object, ByVal e As ThreadExceptionEventArgs)

    Public Event ExceptionThrown As ExceptionHandler

    Private ReadOnly m_Work As ThreadStart
    Private ReadOnly m_Thread As Thread
    Private m_Stop As Boolean

    Public Sub New(ByVal work As ThreadStart)
        m_Work = work
        m_Thread = New Thread(AddressOf Me.Run) With {.IsBackground = True, .Name = "Replay"}
        m_Thread.Start()
    End Sub

    Private Sub Run()
        While Not m_Stop
            Try
                m_Work.Invoke()
            Catch ex As Exception
                RaiseEvent ExceptionThrown(Me, New ThreadExceptionEventArgs(ex))
                Thread.Sleep(100)
            End Try
        End While
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Stop = True
        If Thread.CurrentThread IsNot m_Thread Then m_Thread.Join(2000)
    End Sub

End Class
