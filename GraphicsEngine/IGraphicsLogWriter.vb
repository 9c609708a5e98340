''' <summary>
''' An interface for all objects that implement a Log Writer
''' </summary>
Public Interface IGraphicsLogWriter
    ''' <summary>
    ''' Severity travels with each message, so one writer serves every level.
    ''' </summary>
    Sub Write(ByVal s As GraphicsLoggingSeverity, ByVal message As String)
End Interface
