''' <summary>
''' The type of AppState.Logger.
''' </summary>
Friend Class TraceLogger

    ''' <summary>
    ''' Writes a tagged line to the trace log.
    ''' </summary>
    Friend Sub WriteLine(ByVal tag As String, ByVal text As String)
        Trace.WriteLine(Date.Now.ToString("s") & " " & tag & ": " & text)
    End Sub

    ''' <summary>
    ''' Writes the error to the trace and shows its message to the user. Source is the place the
    ''' caller names; without it the exception's own Source is written.
    ''' </summary>
    Public Shared Sub Show(ByVal ex As Exception, Optional ByVal source As String = Nothing)
        Trace.WriteLine(If(source, ex.Source) & ": " & ex.ToString)
        MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

End Class
