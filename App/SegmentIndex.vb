Imports System.IO

''' <summary>
''' One slot of a replay session (a camera, or the audio slot): the source it records and its
''' 20-minute segments, oldest first. Count is the segment count, GetAt(i) a segment by position,
''' FindByDate(date) the segment that started at a time, FindAt(pos, audio) the segment that covers
''' a position.
''' </summary>
Friend Class SegmentIndex

    Private ReadOnly m_Segments As New List(Of SegmentInfo)
    Private ReadOnly m_Folder As String

    Public SourceName As String = ""
    Public SourceId As String = ""

    Public Sub New(ByVal folder As String)
        m_Folder = folder
    End Sub

    Public ReadOnly Property Folder As String
        Get
            Return m_Folder
        End Get
    End Property

    Public ReadOnly Property Count As Integer
        Get
            SyncLock m_Segments
                Return m_Segments.Count
            End SyncLock
        End Get
    End Property

    ''' <summary>
    ''' The oldest segment not deleted, or Nothing.
    ''' </summary>
    Public Function Oldest() As SegmentInfo
        SyncLock m_Segments
            Return m_Segments.FirstOrDefault(Function(s) Not s.Deleted)
        End SyncLock
    End Function

    Public Function GetAt(ByVal index As Integer) As SegmentInfo
        SyncLock m_Segments
            Return m_Segments(index)
        End SyncLock
    End Function

    Public Function FindByDate(ByVal startDate As Date) As SegmentInfo
        SyncLock m_Segments
            Return m_Segments.FirstOrDefault(Function(s) Not s.Deleted AndAlso s.StartDate = startDate)
        End SyncLock
    End Function

    ''' <summary>
    ''' The newest segment that starts at or before pos; the oldest one for a position before
    ''' every segment. Nothing while the slot has none.
    ''' </summary>
    Public Function FindAt(ByVal pos As Long, ByVal isAudio As Boolean) As SegmentInfo
        SyncLock m_Segments
            Dim found As SegmentInfo = Nothing
            For Each segment As SegmentInfo In m_Segments
                If segment.Deleted Then Continue For
                If found Is Nothing OrElse segment.Start <= pos Then found = segment
                If segment.Start > pos Then Exit For
            Next
            Return found
        End SyncLock
    End Function

    ''' <summary>
    ''' A new segment starting now at startTicks; its files are named after the slot and start.
    ''' </summary>
    Public Function Add(ByVal slot As Integer, ByVal startDate As Date, ByVal startTicks As Long, ByVal extension As String) As SegmentInfo
        Dim segment As New SegmentInfo(m_Folder) With {.StartDate = startDate, .Start = startTicks}
        segment.FileName = "cam" & (slot + 1) & "_" & startDate.ToString("yyyyMMddHHmmssfff") & extension
        SyncLock m_Segments
            m_Segments.Add(segment)
        End SyncLock
        Return segment
    End Function

    ''' <summary>
    ''' Forgets segments whose files are deleted.
    ''' </summary>
    Public Sub RemoveDeleted()
        SyncLock m_Segments
            m_Segments.RemoveAll(Function(s) s.Deleted)
        End SyncLock
    End Sub

    Public Function GetAll() As SegmentInfo()
        SyncLock m_Segments
            Return m_Segments.ToArray()
        End SyncLock
    End Function

    Public Sub Clear()
        SyncLock m_Segments
            m_Segments.Clear()
        End SyncLock
    End Sub

    Friend Sub WriteTo(ByVal writer As Xml.XmlWriter)
        writer.WriteAttributeString("sourceName", If(SourceName, ""))
        writer.WriteAttributeString("sourceId", If(SourceId, ""))
        For Each segment As SegmentInfo In Me.GetAll()
            If segment.Deleted Then Continue For
            writer.WriteStartElement("segment")
            writer.WriteAttributeString("file", segment.FileName)
            writer.WriteAttributeString("start", segment.Start.ToString(Globalization.CultureInfo.InvariantCulture))
            writer.WriteAttributeString("date", segment.StartDate.ToString("o", Globalization.CultureInfo.InvariantCulture))
            writer.WriteEndElement()
        Next
    End Sub

    Friend Sub ReadFrom(ByVal node As Xml.XmlElement)
        SourceName = node.GetAttribute("sourceName")
        SourceId = node.GetAttribute("sourceId")
        SyncLock m_Segments
            m_Segments.Clear()
            For Each child As Xml.XmlElement In node.SelectNodes("segment")
                Dim segment As New SegmentInfo(m_Folder)
                segment.FileName = child.GetAttribute("file")
                segment.Start = Long.Parse(child.GetAttribute("start"), Globalization.CultureInfo.InvariantCulture)
                segment.StartDate = Date.Parse(child.GetAttribute("date"), Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.RoundtripKind)
                m_Segments.Add(segment)
            Next
        End SyncLock
    End Sub

End Class

''' <summary>
''' One segment of a slot: its data file FileName in the session folder, with a video and an
''' audio index file beside it (IndexPath(isAudio)); Start is its start on the session clock,
''' StartDate the time it started; Deleted is set once its files are deleted.
''' </summary>
Friend Class SegmentInfo

    Private ReadOnly m_Folder As String

    Public FileName As String = ""
    Public Start As Long
    Public StartDate As Date
    Public Deleted As Boolean

    Public Sub New(ByVal folder As String)
        m_Folder = folder
    End Sub

    Public Function FilePath() As String
        Return Path.Combine(m_Folder, FileName)
    End Function

    Public Function IndexPath(ByVal isAudio As Boolean) As String
        Return Me.FilePath() & If(isAudio, ".aidx", ".vidx")
    End Function

End Class

''' <summary>
''' One index entry: a frame or audio block at Timestamp, stored at Offset of the data file,
''' Length bytes long.
''' </summary>
Friend Structure IndexEntry
    Public Timestamp As Long
    Public Offset As Long
    Public Length As Integer

    Friend Const Size As Integer = 20
End Structure

''' <summary>
''' The entries of one index file in memory. The writer appends to the one it shares through
''' the TempFileTracker, so readers of a segment being recorded see it grow; Entries always holds at
''' least one entry more than Count, so a read one past the end finds an empty entry.
''' </summary>
Friend Class CachedSegment

    Private m_Entries As IndexEntry() = New IndexEntry(63) {}
    Private m_Count As Integer
    Friend ReadOnly FilePath As String
    Friend References As Integer

    Public Sub New(ByVal filePath As String)
        Me.FilePath = filePath
    End Sub

    Public ReadOnly Property Entries As IndexEntry()
        Get
            Return m_Entries
        End Get
    End Property

    Public ReadOnly Property Count As Integer
        Get
            Return m_Count
        End Get
    End Property

    ''' <summary>
    ''' How far the segment reaches on the session clock: its last entry's timestamp, 0 while it
    ''' has none.
    ''' </summary>
    Public ReadOnly Property Length As Long
        Get
            Dim entries As IndexEntry() = m_Entries
            Dim count As Integer = m_Count
            If count = 0 Then Return 0
            Return entries(count - 1).Timestamp
        End Get
    End Property

    ''' <summary>
    ''' The index of the first entry of the group at pos: the last entry at or before pos, moved
    ''' back to the first one with its timestamp. -1 when pos is before the first entry or after
    ''' the last.
    ''' </summary>
    Public Function FindGroup(ByVal pos As Long) As Integer
        Dim entries As IndexEntry() = m_Entries
        Dim count As Integer = m_Count
        If count = 0 OrElse pos < entries(0).Timestamp OrElse pos > entries(count - 1).Timestamp Then Return -1
        Dim low As Integer = 0
        Dim high As Integer = count - 1
        While low < high
            Dim middle As Integer = (low + high + 1) \ 2
            If entries(middle).Timestamp <= pos Then low = middle Else high = middle - 1
        End While
        Dim ts As Long = entries(low).Timestamp
        While low > 0 AndAlso entries(low - 1).Timestamp = ts
            low -= 1
        End While
        Return low
    End Function

    Friend Sub Append(ByVal entry As IndexEntry)
        SyncLock Me
            If m_Count + 1 >= m_Entries.Length Then
                Dim larger As IndexEntry() = New IndexEntry(m_Entries.Length * 2 - 1) {}
                Array.Copy(m_Entries, larger, m_Count)
                m_Entries = larger
            End If
            m_Entries(m_Count) = entry
            m_Count += 1
        End SyncLock
    End Sub

    Friend Shared Function Load(ByVal filePath As String) As CachedSegment
        Dim result As New CachedSegment(filePath)
        If File.Exists(filePath) Then
            Using stream As New FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite Or FileShare.Delete)
                Using reader As New BinaryReader(stream)
                    While stream.Length - stream.Position >= IndexEntry.Size
                        result.Append(New IndexEntry With {.Timestamp = reader.ReadInt64(), .Offset = reader.ReadInt64(), .Length = reader.ReadInt32()})
                    End While
                End Using
            End Using
        End If
        Return result
    End Function

End Class

''' <summary>
''' Shares the index files in memory between the writers and the readers: Acquire(path) gives
''' the cached index (loaded on first use, counted), Release releases it, Forget drops it before its
''' file is deleted.
''' </summary>
Friend Class TempFileTracker
    Implements IDisposable

    Private ReadOnly m_Cache As New Dictionary(Of String, CachedSegment)(StringComparer.OrdinalIgnoreCase)

    Public Function Acquire(ByVal path As String, ByVal isAudio As Boolean, ByVal live As Boolean) As CachedSegment
        SyncLock m_Cache
            Dim segment As CachedSegment = Nothing
            If Not m_Cache.TryGetValue(path, segment) Then
                segment = CachedSegment.Load(path)
                m_Cache(path) = segment
            End If
            segment.References += 1
            Return segment
        End SyncLock
    End Function

    ''' <summary>
    ''' The writer's index of a new segment, shared from now on.
    ''' </summary>
    Friend Sub Register(ByVal segment As CachedSegment)
        SyncLock m_Cache
            m_Cache(segment.FilePath) = segment
            segment.References += 1
        End SyncLock
    End Sub

    Public Sub Release(ByVal segment As CachedSegment)
        If segment Is Nothing Then Return
        SyncLock m_Cache
            segment.References -= 1
            Dim cached As CachedSegment = Nothing
            If segment.References <= 0 AndAlso m_Cache.TryGetValue(segment.FilePath, cached) AndAlso cached Is segment Then m_Cache.Remove(segment.FilePath)
        End SyncLock
    End Sub

    Public Sub Forget(ByVal path As String)
        SyncLock m_Cache
            m_Cache.Remove(path)
        End SyncLock
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        SyncLock m_Cache
            m_Cache.Clear()
        End SyncLock
    End Sub

End Class
