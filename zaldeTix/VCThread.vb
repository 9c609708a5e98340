Imports System.Threading

''' <summary>
''' A worker thread that runs its init function once and then calls its loop function again and
''' again until BeginThreadExit. An exception from the loop is reported through ThreadException
''' and the loop goes on; a loop that must stop calls BeginThreadExit itself. An exception from
''' init is reported and ends the thread, since the loop cannot run without it.
''' </summary>
Public Class VCThread
    Inherits VCBase

    Private m_Thread As Thread
    Private m_Exit As Boolean
    Private m_DataReady As New AutoResetEvent(False)
    Private m_ExitEvent As New ManualResetEvent(False)

    Public Sub StartThread(loopFunc As ThreadStart, initFunc As ThreadStart)
        m_Thread = New Thread(Sub() Run(loopFunc, initFunc))
        m_Thread.IsBackground = True
        m_Thread.Start()
    End Sub

    Private Sub Run(loopFunc As ThreadStart, initFunc As ThreadStart)
        Try
            If initFunc IsNot Nothing Then initFunc()
        Catch ex As Exception
            BeginThreadExit()
            OnThreadException(ex, "VCThread.Init")
            Return
        End Try

        While Not m_Exit
            Try
                loopFunc()
            Catch ex As Exception
                OnThreadException(ex, "VCThread.Loop")
            End Try
        End While
    End Sub

    Public Sub BeginThreadExit()
        m_Exit = True
        m_ExitEvent.Set()
    End Sub

    Public ReadOnly Property IsThreadExited As Boolean
        Get
            Return m_Exit
        End Get
    End Property

    ''' <summary>
    ''' Returns once SetDataReady has been called since the last wait, or when the thread is told
    ''' to exit.
    ''' </summary>
    Public Sub WaitForData()
        WaitHandle.WaitAny(New WaitHandle() {m_DataReady, m_ExitEvent})
    End Sub

    Public Sub SetDataReady()
        m_DataReady.Set()
    End Sub

    ''' <summary>
    ''' Waits for the thread to end, unless Dispose is called from the thread itself.
    ''' </summary>
    Protected Overrides Sub DisposeInternal()
        BeginThreadExit()
        If m_Thread IsNot Nothing AndAlso m_Thread IsNot Thread.CurrentThread Then m_Thread.Join()
        MyBase.DisposeInternal()
    End Sub
End Class
