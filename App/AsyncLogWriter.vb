''' <summary>
''' A queue worked off on a background thread (the C# BackgroundQueue): Start starts the thread,
''' QueueItem(item) queues an item, and event ItemCompleted hands each item over on that thread.
''' </summary>
Friend Class AsyncLogWriter(Of T)
    Inherits BackgroundQueue(Of T)

    Public Delegate Sub ItemHandler2(ByVal sender As Object, ByVal e As LogWriteArgs(Of T))

    Public Event ItemCompleted As ItemHandler2

    Public Sub New()
        MyBase.New()
        AddHandler Me.ItemDequeued, AddressOf Me.OnItem
    End Sub

    Private Sub OnItem(ByVal sender As Object, ByVal e As ItemEventArgs(Of T))
        RaiseEvent ItemCompleted(Me, New LogWriteArgs(Of T)(e.Item, e.IsFlush))
    End Sub

    Public Sub QueueItem(ByVal item As T)
        Me.Enqueue(item)
    End Sub

End Class

''' <summary>
''' One item from an AsyncLogWriter: Item is the item, Handled is set for the flush marker.
''' </summary>
Friend Class LogWriteArgs(Of T)
    Inherits EventArgs

    Public ReadOnly Item As T
    Public ReadOnly Handled As Boolean

    Public Sub New(ByVal item As T, ByVal isFlush As Boolean)
        Me.Item = item
        Handled = isFlush
    End Sub

End Class
