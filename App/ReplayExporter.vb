Imports System.IO

''' <summary>
''' A file format events are exported in.
''' </summary>
Friend Class ExportFormat
    Public ReadOnly Name As String
    Public ReadOnly Extension As String

    Public Sub New(ByVal name As String, ByVal extension As String)
        Me.Name = name
        Me.Extension = extension
    End Sub

    Public Overrides Function ToString() As String
        Return Name
    End Function
End Class

''' <summary>
''' The export formats of a session's file format: the session's own frames (codec frames and
''' audio blocks as recorded), in a replay clip file.
''' </summary>
Friend NotInheritable Class ExportFormats

    Public Shared Function GetFormats(ByVal fileFormat As calneRel.Replay.ReplayFileFormat) As ExportFormat()
        Return New ExportFormat() {New ExportFormat("Replay Clip (" & fileFormat.ToString() & ")", ".vmxclip")}
    End Function

End Class

''' <summary>
''' Writes events to files: each event's frames of its camera from in to out point (and its audio),
''' read from the session's segments. A clip file is "VMXCLIP", the frame count, then each frame
''' as time, length and data, then the audio blocks the same way.
''' </summary>
Friend Class ReplayExporter

    Private ReadOnly m_Recorder As ReplayRecorder

    Public Property FormatName As String = ""

    Public Sub New(ByVal recorder As ReplayRecorder)
        m_Recorder = recorder
    End Sub

    ''' <summary>
    ''' Replay yyyy-MM-dd HHmmss in the session folder's export folder.
    ''' </summary>
    Public ReadOnly Property DefaultFileName As String
        Get
            Return Path.Combine(m_Recorder.SessionFolder, "export", "Replay " & Date.Now.ToString("yyyy-MM-dd HHmmss"))
        End Get
    End Property

    ''' <summary>
    ''' Writes the events to fileName (plus the format's extension); with separate set, each event
    ''' to its own file, numbered. Gives the files written.
    ''' </summary>
    Public Function Export(ByVal clips As ChannelInfo(), ByVal separate As Boolean, ByVal fileName As String, ByVal title As String, ByVal format As ExportFormat) As String()
        Dim written As New List(Of String)
        Dim folder As String = Path.GetDirectoryName(fileName)
        If Not String.IsNullOrEmpty(folder) AndAlso Not Directory.Exists(folder) Then Directory.CreateDirectory(folder)
        If separate Then
            For index As Integer = 0 To clips.Length - 1
                Dim name As String = fileName & " " & (index + 1).ToString("000") & format.Extension
                Me.WriteClips(New ChannelInfo() {clips(index)}, name)
                written.Add(name)
            Next
        Else
            Dim name As String = fileName & format.Extension
            Me.WriteClips(clips, name)
            written.Add(name)
        End If
        Return written.ToArray()
    End Function

    Private Sub WriteClips(ByVal clips As ChannelInfo(), ByVal fileName As String)
        Dim frames As New List(Of KeyValuePair(Of Long, Byte()))
        Dim blocks As New List(Of KeyValuePair(Of Long, Byte()))
        For Each clip As ChannelInfo In clips
            If clip.OutPoint = Long.MaxValue Then Continue For
            Dim slot As SegmentIndex = m_Recorder.Session(clip.StartCamera())
            Me.ReadEntries(slot, clip.InPoint, clip.OutPoint, False, frames)
            Me.ReadEntries(m_Recorder.Session(m_Recorder.Session.GetAudioReaderIndex(m_Recorder.Session.AudioSource, clip.StartCamera())), clip.InPoint, clip.OutPoint, True, blocks)
        Next
        Using writer As New BinaryWriter(File.Create(fileName))
            writer.Write("VMXCLIP".ToCharArray())
            For Each list As List(Of KeyValuePair(Of Long, Byte())) In {frames, blocks}
                writer.Write(list.Count)
                For Each entry As KeyValuePair(Of Long, Byte()) In list
                    writer.Write(entry.Key)
                    writer.Write(entry.Value.Length)
                    writer.Write(entry.Value)
                Next
            Next
        End Using
    End Sub

    ''' <summary>
    ''' The entries of the slot's segments from inPoint to outPoint, with their data.
    ''' </summary>
    Private Sub ReadEntries(ByVal slot As SegmentIndex, ByVal inPoint As Long, ByVal outPoint As Long, ByVal isAudio As Boolean, ByVal target As List(Of KeyValuePair(Of Long, Byte())))
        For Each segment As SegmentInfo In slot.GetAll()
            If segment.Deleted OrElse Not File.Exists(segment.FilePath()) Then Continue For
            Dim index As CachedSegment = m_Recorder.TempFiles.Acquire(segment.IndexPath(isAudio), isAudio, False)
            Try
                Using data As New FileStream(segment.FilePath(), FileMode.Open, FileAccess.Read, FileShare.ReadWrite Or FileShare.Delete)
                    Dim entries As IndexEntry() = index.Entries
                    For i As Integer = 0 To index.Count - 1
                        Dim entry As IndexEntry = entries(i)
                        If entry.Timestamp < inPoint OrElse entry.Timestamp > outPoint Then Continue For
                        Dim bytes(entry.Length - 1) As Byte
                        data.Position = entry.Offset
                        data.Read(bytes, 0, bytes.Length)
                        target.Add(New KeyValuePair(Of Long, Byte())(entry.Timestamp, bytes))
                    Next
                End Using
            Finally
                m_Recorder.TempFiles.Release(index)
            End Try
        Next
    End Sub

End Class

''' <summary>
''' Export of the selected or all events: the format, whether each event goes to its own file,
''' and the file name.
''' </summary>
Friend Class ReplayExportForm
    Inherits Form

    Public Exporter As ReplayExporter
    Public SelectedEvents As ChannelInfo()
    Public AllEvents As ChannelInfo()

    Private ReadOnly m_AllCheck As New CheckBox With {.Text = "All events of the list", .Dock = DockStyle.Top}
    Private ReadOnly m_SeparateCheck As New CheckBox With {.Text = "Each event to its own file", .Dock = DockStyle.Top, .Checked = True}
    Private ReadOnly m_FileText As New TextBox With {.Dock = DockStyle.Top}
    Private ReadOnly m_ExportButton As New Button With {.Text = "Export", .Dock = DockStyle.Bottom}

    Public Sub New()
        Me.Text = "Export Replay Events"
        Me.ClientSize = New Size(360, 120)
        Me.Controls.Add(m_ExportButton)
        Me.Controls.Add(m_FileText)
        Me.Controls.Add(m_SeparateCheck)
        Me.Controls.Add(m_AllCheck)
        AddHandler m_ExportButton.Click, AddressOf Me.ExportButton_Click
    End Sub

    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)
        If Exporter IsNot Nothing AndAlso String.IsNullOrEmpty(m_FileText.Text) Then m_FileText.Text = Exporter.DefaultFileName
    End Sub

    Private Sub ExportButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim clips As ChannelInfo() = If(m_AllCheck.Checked, AllEvents, SelectedEvents)
            If clips Is Nothing OrElse clips.Length = 0 Then Return
            Exporter.Export(clips, m_SeparateCheck.Checked, m_FileText.Text, "", ExportFormats.GetFormats(calneRel.Replay.ReplayFileFormat.VMXAVI)(0))
            Me.Close()
        Catch ex As Exception
            Logger.Show(ex, "Replay_Export")
        End Try
    End Sub

End Class
