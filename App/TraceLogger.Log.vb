' The replay part of AppState.Logger: lines with a tag, and errors written without a message box.
Partial Friend Class TraceLogger

    Friend Sub Log(ByVal tag As String, ByVal text As String)
        Me.WriteLine(tag, text)
    End Sub

    Friend Sub LogQuiet(ByVal ex As Exception, ByVal tag As String)
        Me.WriteLine(tag, ex.ToString())
    End Sub

End Class
