''' <summary>
''' What an IDataSource is; an input is the only kind so far.
''' </summary>
Friend Enum DataSourceType As Integer
    Input = 0
End Enum
