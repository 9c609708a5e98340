' Hands out timer objects and keeps each one it creates so they can be disposed together.
' CreateTimer builds a timer with the current OverrideInterval value, adds it to the shared list
' under a lock, returns it through the ByRef argument and returns 0. Dispose disposes and clears
' that list.
Namespace calneRel
Public Class TimerService
    Implements IDisposable
    Implements ITimerService

    Private m_Timers As List(Of TimerImpl) = New List(Of TimerImpl)()
    Private m_OverrideInterval As Boolean = False

    Public Property OverrideInterval As Boolean
        Get
            Return m_OverrideInterval
        End Get
        Set(value As Boolean)
            m_OverrideInterval = value
        End Set
    End Property

    Public Function CreateTimer(pReferenceTimer As ITimer, ByRef ppNewTimer As ITimer) As Integer Implements ITimerService.CreateTimer

        ' The flag is passed as a Boolean value, so changing OverrideInterval later affects only
        ' timers created afterwards.
        Dim newTimer As New TimerImpl(m_OverrideInterval)
        ' Locking the list keeps Dispose from iterating it while a timer is being added.
        SyncLock m_Timers
            m_Timers.Add(newTimer)
        End SyncLock

        ppNewTimer = newTimer
        Return 0
    End Function

    Public Function GetNamedTimer(rguidName As Guid, ByRef ppTimer As ITimer) As Integer Implements ITimerService.GetNamedTimer
        Return 0
    End Function

    Public Function SetNamedTimerReference(rguidName As Guid, pReferenceTimer As ITimer) As Integer Implements ITimerService.SetNamedTimerReference
        Return 0
    End Function

    Dim disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' The flag makes every Dispose call after the first do nothing.
        If disposedValue = False Then
            SyncLock m_Timers
                For Each timer As TimerImpl In m_Timers
                    timer.Dispose()
                Next
                m_Timers.Clear()
            End SyncLock
        End If
        disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
End Namespace
