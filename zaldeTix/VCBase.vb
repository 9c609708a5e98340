''' <summary>
''' Common base of the library's objects. Dispose runs DisposeInternal once, and errors raised on
''' worker threads are passed on through ThreadException.
''' </summary>
Public Class VCBase
    Implements IDisposable

    Private m_Disposed As Boolean

    Public Event ThreadException(sender As Object, e As VCExceptionEventArgs)

    Protected Sub OnThreadException(ex As Exception, source As String)
        RaiseEvent ThreadException(Me, New VCExceptionEventArgs(ex, source))
    End Sub

    Protected Overridable Sub DisposeInternal()

    End Sub

    ''' <summary>
    ''' A second call does nothing.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If m_Disposed Then Return
        m_Disposed = True
        DisposeInternal()
    End Sub
End Class

Public Class VCException
    Inherits Exception

    Public Sub New(message As String)
        MyBase.New(message)
    End Sub
End Class

''' <summary>
''' Source names the place the exception came from, for example "SRTReceive.Demux".
''' </summary>
Public Class VCExceptionEventArgs
    Inherits EventArgs

    Private m_Exception As Exception
    Private m_Source As String

    Public Sub New(ex As Exception, source As String)
        m_Exception = ex
        m_Source = source
    End Sub

    Public ReadOnly Property Exception As Exception
        Get
            Return m_Exception
        End Get
    End Property

    Public ReadOnly Property Source As String
        Get
            Return m_Source
        End Get
    End Property
End Class
