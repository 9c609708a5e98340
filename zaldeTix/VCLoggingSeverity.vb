''' <summary>
''' Severity of a log entry; VCLogging.Write writes the member's name into each log line.
''' </summary>
Public Enum VCLoggingSeverity
    Info
    Warning
    [Error]
End Enum
