''' <summary>
''' Process-wide logging to a daily file. The shared constructor fixes the folder as
''' calneRelStorage\logs under the user's Personal folder and creates it if missing. Write stamps
''' each message with the current time and severity, and WriteLogFile appends it to vc-yyyyMMdd.log,
''' ignoring any I/O failure. WriteInfo, WriteWarning and WriteError are shorthands, the last adding
''' the source and the exception's full text.
''' </summary>
Public Class VCLogging

    Private Shared m_LogPath As String
    Public Shared ReadOnly Property LogPath() As String
        Get
            Return m_LogPath
        End Get
    End Property

    Shared Sub New()

        m_LogPath = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "calneRelStorage", "logs")
        If Not System.IO.Directory.Exists(m_LogPath) Then
            System.IO.Directory.CreateDirectory(m_LogPath)
        End If
    End Sub

    Public Shared Sub Write(s As VCLoggingSeverity, message As String)

        WriteLogFile(Now.ToString + " [" + s.ToString + "] " + message)

    End Sub

    Public Shared Sub WriteInfo(message As String)

        Write(VCLoggingSeverity.Info, message)

    End Sub


    Public Shared Sub WriteError(ex As Exception, source As String)

        Write(VCLoggingSeverity.Error, source + vbCrLf + ex.ToString)

    End Sub

    Public Shared Sub WriteWarning(message As String)

        Write(VCLoggingSeverity.Warning, message)

    End Sub

    Private Shared Sub WriteLogFile(message As String)
        Try
            Dim logFile = System.IO.Path.Combine(m_LogPath, "vc-" + Now.ToString("yyyyMMdd") + ".log")
            My.Computer.FileSystem.WriteAllText(logFile, message + vbCrLf, True)
        Catch ex As Exception

        End Try
    End Sub

End Class
