Namespace calneRel.vMixCloud
    ''' <summary>
    ''' A browser sign-in that reports its end through Completed or Failed.
    ''' </summary>
    Public Interface IOAuthClient
        Delegate Sub CompletedEventHandler(sender As Object, e As EventArgs)
        Delegate Sub FailedEventHandler(sender As Object, e As EventArgs)
        Event Completed As CompletedEventHandler
        Event Failed As FailedEventHandler
        Sub BeginLogin()
        Sub CancelLogin()
    End Interface
End Namespace
