''' <summary>
''' A source of raw stream data that sinks can be fed from: what it is, its title and key, and its
''' audio and video formats.
''' </summary>
Friend Interface IDataSource
    ReadOnly Property SourceType As DataSourceType
    ReadOnly Property Title As String
    ReadOnly Property UniqueID As String
    Function Reset() As AudioFormat
    Function GetMediaInfo() As VideoFormat
End Interface
