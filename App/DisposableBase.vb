''' <summary>
''' Base of the objects that hold files, threads or native memory: Dispose runs DisposeInternal
''' once; a derived class frees its own part and then calls MyBase.DisposeInternal.
''' </summary>
Friend MustInherit Class DisposableBase
    Implements IDisposable

    Private m_Disposed As Boolean

    Protected Overridable Sub DisposeInternal(ByVal disposing As Boolean)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If m_Disposed Then Return
        m_Disposed = True
        Me.DisposeInternal(True)
        GC.SuppressFinalize(Me)
    End Sub

End Class
