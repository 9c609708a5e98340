Imports System.IO
Imports System.Xml.Serialization

''' <summary>
''' The type of AppState.StreamSettings: the stream settings store. It keeps one SettingItem per SRT
''' output slot in an XML file and hands out copies.
''' </summary>
Friend Class StreamSettingsStore

    Public Const StreamCount As Integer = 4

    Private ReadOnly _file As String
    Private ReadOnly _streams(StreamCount - 1) As SettingItem

    ''' <summary>
    ''' Reads the file when it exists; slots it does not hold get the defaults, a listener on port
    ''' 9000 plus the slot index.
    ''' </summary>
    Public Sub New(file As String)
        _file = file
        If IO.File.Exists(file) Then
            Using s As Stream = IO.File.OpenRead(file)
                For Each item As SettingItem In CType(New XmlSerializer(GetType(SettingItem())).Deserialize(s), SettingItem())
                    If item IsNot Nothing AndAlso item.Index >= 0 AndAlso item.Index < StreamCount Then _streams(item.Index) = item
                Next
            End Using
        End If
        For i As Integer = 0 To StreamCount - 1
            If _streams(i) Is Nothing Then _streams(i) = New SettingItem With {.Index = i, .Port = 9000 + i}
        Next
    End Sub

    Public Function GetStreamSetting(index As Integer) As SettingItem
        SyncLock _streams
            Return _streams(index).Clone()
        End SyncLock
    End Function

    ''' <summary>
    ''' Stores a copy under the item's Index and writes the file.
    ''' </summary>
    Public Sub SetStreamSetting(item As SettingItem)
        SyncLock _streams
            _streams(item.Index) = item.Clone()
            Directory.CreateDirectory(Path.GetDirectoryName(_file))
            Using s As Stream = IO.File.Create(_file)
                Call New XmlSerializer(GetType(SettingItem())).Serialize(s, _streams)
            End Using
        End SyncLock
    End Sub

End Class
