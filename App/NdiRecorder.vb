' Records an NDI source by running a separate recorder executable as a child process and reading
' XML status lines from its standard output. StartRecording builds the output file name and
' command line, launches the process and starts asynchronous line reading. OnProcessOutput then
' updates the elapsed timecode or stores an error, which stays in lastError until CheckErrors
' throws it. StopRecording, disposal and an unexpected exit all go through CloseProcess, which
' asks the process to quit and kills it after five seconds.
Imports NDIInterop.NDI

Class NdiRecorder
    Inherits RecorderBase

    Private ndiSource As NDISource
    Private sourceName As String
    ''' <summary>
    ''' Because the Handles clauses are bound through this WithEvents field, setting it to Nothing
    ''' detaches the Exited and output handlers.
    ''' </summary>
    Private WithEvents m_Process As Process
    Private statusXml As New Xml.XmlDocument
    ''' <summary>
    ''' NoTimecode (-1) means no recording status has arrived yet, and the first reported timecode
    ''' becomes the baseline.
    ''' </summary>
    Private firstTimecode As Long = -1
    Private elapsedTimecode As Long = 0
    Private Const NoTimecode As Long = -1
    Private lastError As Exception
    Private fileName As String
    Const FileExtension As String = ".mov"

    Public Sub New(source As NDISource, name As String)
        Me.ndiSource = source
        Me.sourceName = name
    End Sub

    Protected Sub SetError(message As String)
        Me.lastError = New Exception(message)
    End Sub

    Private Sub OnProcessExited(sender As Object, e As EventArgs) Handles m_Process.Exited
        Me.SetError("NDI recoding program has exited.")
        Me.CloseProcess()
    End Sub

    Public Overrides Sub CheckErrors()
        If Me.lastError IsNot Nothing Then
            Throw New calneRel.CALNERELException(calneRel.CALNERELError.RECORDING_UNEXPECTED_ERROR, "Recording", Me.lastError)
        End If
    End Sub

    Private Sub OnProcessOutput(sender As Object, e As DataReceivedEventArgs) Handles m_Process.OutputDataReceived
        Try
            Dim line As String = e.Data
            ' Lines without "<" are ignored. Each remaining line is parsed as a whole XML
            ' document, and a malformed line throws into the empty Catch, so it is silently
            ' dropped.
            If Not String.IsNullOrEmpty(line) AndAlso line.Contains("<") Then
                Me.statusXml.LoadXml(line)
                Dim errorNode As Xml.XmlNode = Me.statusXml.SelectSingleNode("record_error")
                If errorNode IsNot Nothing Then
                    errorNode = errorNode.Attributes.GetNamedItem("error")
                    If errorNode IsNot Nothing Then
                        Me.SetError(errorNode.InnerText)
                    End If
                Else
                    Dim recordingNode As Xml.XmlNode = Me.statusXml.SelectSingleNode("recording")
                    If recordingNode IsNot Nothing Then
                        Dim timecodeNode As Xml.XmlNode = recordingNode.Attributes.GetNamedItem("timecode")
                        If timecodeNode IsNot Nothing Then
                            Dim timecode As Long = 0
                            If Long.TryParse(timecodeNode.InnerText, timecode) Then
                                ' Example: the first timecode 5,000,000 sets the baseline, and a
                                ' later 35,000,000 gives an elapsed value of 30,000,000, which
                                ' Duration reports as 3.
                                If Me.firstTimecode = -1 Then
                                    Me.firstTimecode = timecode
                                Else
                                    Me.elapsedTimecode = timecode - Me.firstTimecode
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch
        End Try
    End Sub

    Private Sub CloseProcess()
        Try
            Dim proc As Process = Me.m_Process
            ' The field is cleared before quitting, so a deliberate stop does not reach
            ' OnProcessExited and no error is recorded.
            Me.m_Process = Nothing
            If proc IsNot Nothing AndAlso Not proc.HasExited Then
                ' Sending the quit request needs the redirected standard input set in
                ' StartRecording.
                proc.StandardInput.WriteLine("<quit/>")
                If Not proc.WaitForExit(5000) Then
                    Logger.WriteLine("NDIRecord.ForceKill", Me.sourceName)
                    proc.Kill()
                End If
            End If
            If proc IsNot Nothing Then
                proc.Close()
            End If
        Catch ex As Exception
            Logger.WriteLine("NDIRecord.CloseProcess", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wraps a value in quotes for a Windows command line. Backslashes before a quote are doubled
    ''' and the quote is escaped, and trailing backslashes are doubled so the closing quote stays
    ''' literal. For example, C:\out\ becomes "C:\out\\".
    ''' </summary>
    Private Shared Function QuoteArgument(value As String) As String
        If value Is Nothing Then value = ""
        Dim escaped As String = Text.RegularExpressions.Regex.Replace(value, "(\\*)""", "$1$1\""")
        escaped = Text.RegularExpressions.Regex.Replace(escaped, "(\\+)$", "$1$1")
        Return """" & escaped & """"
    End Function

    Public Overrides Sub StartRecording()
        ' Does nothing while a process is held, so repeated calls never start a second recorder.
        If Me.m_Process Is Nothing Then
            Me.firstTimecode = NoTimecode
            Me.elapsedTimecode = 0
            Me.lastError = Nothing
            Me.fileName = RecordingPaths.s(Me.sourceName, Now, FileExtension, 0, 0, calneRel.ExtendedInputType.Recording, 0)
            Dim arch As String = "x86"
            ' Picks the helper build that matches this process's pointer size.
            If IntPtr.Size = 8 Then
                arch = "x64"
            End If
            Dim exePath As String = My.Application.Info.DirectoryPath & "\ndi\" & arch & "\NDIRecord.exe"
            Dim arguments As String = "-I " & QuoteArgument(Me.ndiSource.DisplayName) & " -o " & QuoteArgument(Me.fileName)
            If Not String.IsNullOrEmpty(Me.ndiSource.IPAddress) Then
                arguments &= " -u " & QuoteArgument(Me.ndiSource.IPAddress)
            End If
            Dim startInfo As New ProcessStartInfo
            startInfo.FileName = exePath
            startInfo.Arguments = arguments
            startInfo.RedirectStandardOutput = True
            startInfo.RedirectStandardInput = True
            startInfo.CreateNoWindow = False
            startInfo.UseShellExecute = False
            startInfo.WindowStyle = ProcessWindowStyle.Hidden
            Me.m_Process = Process.Start(startInfo)
            ' Without EnableRaisingEvents, Exited never fires and an unexpected exit would go
            ' unnoticed.
            Me.m_Process.EnableRaisingEvents = True
            ' Output lines arrive on a background thread through OnProcessOutput.
            Me.m_Process.BeginOutputReadLine()
        End If
    End Sub

    Public Overrides Sub StopRecording()
        If Me.m_Process IsNot Nothing Then
            Me.CloseProcess()
        End If
    End Sub

    Protected Overrides Sub DisposeInternal()
        StopRecording()
        MyBase.DisposeInternal()
    End Sub

    Public Overrides ReadOnly Property Duration As Long
        Get
            ' Floating division followed by CLng rounds half to even, so 25,000,000 gives 2.
            Return CLng(Me.elapsedTimecode / 10000000)
        End Get
    End Property

    Public Overrides ReadOnly Property Running As Boolean
        Get
            ' Only reflects whether a process reference is held. CloseProcess clears it, including
            ' after an unexpected exit.
            If Me.m_Process IsNot Nothing Then
                Return True
            End If
            Return False
        End Get
    End Property

End Class
