''' <summary>
''' Per-name log writer that opens name-yyyyMMdd.log in VCLogging's folder on creation, replacing
''' any existing file. AutoFlush sends each line out immediately; WriteLine swallows write errors,
''' and disposal closes the stream.
''' </summary>
Public Class VCLog
    Inherits VCBase
    Private m_Stream As System.IO.StreamWriter = Nothing

    Public Sub New(logName As String)

        Dim logFile = System.IO.Path.Combine(VCLogging.LogPath, logName + "-" + Now.ToString("yyyyMMdd") + ".log")
        m_Stream = New System.IO.StreamWriter(logFile)
        m_Stream.AutoFlush = True

    End Sub

    Public Sub WriteLine(szMessage As String)

        Try
            m_Stream.WriteLine(szMessage)
        Catch ex As Exception

        End Try

    End Sub

    Protected Overrides Sub DisposeInternal()
        If m_Stream IsNot Nothing Then
            Call m_Stream.Dispose()
            m_Stream = Nothing
        End If

        MyBase.DisposeInternal()
    End Sub

End Class
