''' <summary>
''' Runs work on the thread pool. Work that throws is logged, so it cannot end the program.
''' </summary>
Friend NotInheritable Class vMixThreadPool

    Public Shared Sub QueueWorkItem(ByVal work As Action)
        Threading.ThreadPool.QueueUserWorkItem(Sub()
                                                   Try
                                                       work()
                                                   Catch ex As Exception
                                                       Trace.WriteLine("vMixThreadPool: " & ex.ToString())
                                                   End Try
                                               End Sub)
    End Sub

End Class
