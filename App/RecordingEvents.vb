Imports System.Xml

''' <summary>
''' The session's 20 event lists and their names. An event put in a list gets that list's index
''' and, when it has none, the next free Id for Play By ID. With sort set, a list is kept in order
''' of in points.
''' </summary>
Friend Class RecordingEvents

    Public Const ListCount As Integer = 20

    Private ReadOnly m_Lists As List(Of ChannelInfo)() = Enumerable.Range(0, ListCount).Select(Function(x) New List(Of ChannelInfo)).ToArray()
    Private ReadOnly m_Names As String() = Enumerable.Repeat("", ListCount).ToArray()
    Private m_NextId As Integer = 1

    ''' <summary>
    ''' The name of list index.
    ''' </summary>
    Default Public Property Item(ByVal index As Integer) As String
        Get
            Return m_Names(index)
        End Get
        Set(value As String)
            m_Names(index) = value
        End Set
    End Property

    Public ReadOnly Property Names As String()
        Get
            Return DirectCast(m_Names.Clone(), String())
        End Get
    End Property

    Public Function Count(ByVal list As Integer) As Integer
        SyncLock m_Lists
            Return m_Lists(list).Count
        End SyncLock
    End Function

    Public Function EventAt(ByVal list As Integer, ByVal index As Integer) As ChannelInfo
        SyncLock m_Lists
            Return m_Lists(list)(index)
        End SyncLock
    End Function

    Public Function IndexOf(ByVal list As Integer, ByVal clip As ChannelInfo) As Integer
        SyncLock m_Lists
            Return m_Lists(list).IndexOf(clip)
        End SyncLock
    End Function

    Public Function GetAll(ByVal list As Integer) As ChannelInfo()
        SyncLock m_Lists
            Return m_Lists(list).ToArray()
        End SyncLock
    End Function

    ''' <summary>
    ''' Adds the event at the end of the list, or at its in point's place when sort is set.
    ''' </summary>
    Public Sub Add(ByVal list As Integer, ByVal clip As ChannelInfo, ByVal sort As Boolean)
        SyncLock m_Lists
            Me.Take(list, clip)
            Dim items As List(Of ChannelInfo) = m_Lists(list)
            Dim index As Integer = items.Count
            If sort Then
                While index > 0 AndAlso items(index - 1).InPoint > clip.InPoint
                    index -= 1
                End While
            End If
            items.Insert(index, clip)
        End SyncLock
    End Sub

    Public Sub Insert(ByVal list As Integer, ByVal index As Integer, ByVal clip As ChannelInfo)
        SyncLock m_Lists
            Me.Take(list, clip)
            m_Lists(list).Insert(Math.Max(0, Math.Min(index, m_Lists(list).Count)), clip)
        End SyncLock
    End Sub

    Public Sub Remove(ByVal list As Integer, ByVal clip As ChannelInfo)
        SyncLock m_Lists
            m_Lists(list).Remove(clip)
        End SyncLock
    End Sub

    ''' <summary>
    ''' A copy of the event (same points, cameras and texts, its own Id) into another list.
    ''' </summary>
    Public Sub Copy(ByVal clip As ChannelInfo, ByVal sourceList As Integer, ByVal targetList As Integer, ByVal sort As Boolean)
        Me.Add(targetList, clip.Copy(), sort)
    End Sub

    ''' <summary>
    ''' Moves the event out of sourceList into targetList; nothing when it is not in sourceList.
    ''' </summary>
    Public Sub Move(ByVal clip As ChannelInfo, ByVal sourceList As Integer, ByVal targetList As Integer, ByVal sort As Boolean)
        SyncLock m_Lists
            If Not m_Lists(sourceList).Remove(clip) Then Return
            Me.Add(targetList, clip, sort)
        End SyncLock
    End Sub

    Public Sub MoveUp(ByVal list As Integer, ByVal clip As ChannelInfo)
        SyncLock m_Lists
            Dim items As List(Of ChannelInfo) = m_Lists(list)
            Dim index As Integer = items.IndexOf(clip)
            If index > 0 Then
                items.RemoveAt(index)
                items.Insert(index - 1, clip)
            End If
        End SyncLock
    End Sub

    Public Sub MoveDown(ByVal list As Integer, ByVal clip As ChannelInfo)
        SyncLock m_Lists
            Dim items As List(Of ChannelInfo) = m_Lists(list)
            Dim index As Integer = items.IndexOf(clip)
            If index >= 0 AndAlso index < items.Count - 1 Then
                items.RemoveAt(index)
                items.Insert(index + 1, clip)
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' Moves the events of the list to just before target (a drop on an event), or to the end
    ''' without one; they keep their order.
    ''' </summary>
    Public Sub MoveTo(ByVal list As Integer, ByVal clips As ChannelInfo(), ByVal target As ChannelInfo)
        If clips Is Nothing OrElse clips.Length = 0 Then Return
        SyncLock m_Lists
            Dim items As List(Of ChannelInfo) = m_Lists(list)
            Dim moving As ChannelInfo() = clips.Where(Function(x) items.Contains(x) AndAlso x IsNot target).ToArray()
            For Each clip As ChannelInfo In moving
                items.Remove(clip)
            Next
            Dim index As Integer = If(target Is Nothing, -1, items.IndexOf(target))
            If index < 0 Then index = items.Count
            items.InsertRange(index, moving)
        End SyncLock
    End Sub

    ''' <summary>
    ''' The events with the given Ids, in the order asked; Ids not found are skipped.
    ''' </summary>
    Public Function FindByIds(ByVal ids As Integer()) As ChannelInfo()
        Dim result As New List(Of ChannelInfo)
        SyncLock m_Lists
            For Each id As Integer In ids
                For Each items As List(Of ChannelInfo) In m_Lists
                    Dim found As ChannelInfo = items.FirstOrDefault(Function(x) x.Id = id)
                    If found IsNot Nothing Then
                        result.Add(found)
                        Exit For
                    End If
                Next
            Next
        End SyncLock
        Return result.ToArray()
    End Function

    Public Sub Clear()
        SyncLock m_Lists
            For Each items As List(Of ChannelInfo) In m_Lists
                items.Clear()
            Next
            m_NextId = 1
        End SyncLock
    End Sub

    Private Sub Take(ByVal list As Integer, ByVal clip As ChannelInfo)
        clip.ListIndex = list
        If clip.Id <= 0 Then
            clip.Id = m_NextId
            m_NextId += 1
        ElseIf clip.Id >= m_NextId Then
            m_NextId = clip.Id + 1
        End If
    End Sub

    Friend Sub WriteTo(ByVal writer As XmlWriter)
        SyncLock m_Lists
            For index As Integer = 0 To ListCount - 1
                writer.WriteStartElement("events")
                writer.WriteAttributeString("name", m_Names(index))
                For Each clip As ChannelInfo In m_Lists(index)
                    clip.WriteTo(writer)
                Next
                writer.WriteEndElement()
            Next
        End SyncLock
    End Sub

    Friend Sub ReadFrom(ByVal root As XmlElement)
        SyncLock m_Lists
            Me.Clear()
            Dim index As Integer = 0
            For Each node As XmlElement In root.SelectNodes("events")
                If index >= ListCount Then Exit For
                m_Names(index) = node.GetAttribute("name")
                For Each clipNode As XmlElement In node.SelectNodes("event")
                    Dim clip As ChannelInfo = ChannelInfo.ReadFrom(clipNode, index)
                    Me.Take(index, clip)
                    m_Lists(index).Add(clip)
                Next
                index += 1
            Next
        End SyncLock
    End Sub

End Class
