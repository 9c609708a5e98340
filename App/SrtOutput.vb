Imports zaldeTix

''' <summary>
''' The statistics source of one SRT output slot ("Out1" to "Out4"). It reads the statistics of
''' the session that sends on it and keeps the last error reported for it.
''' </summary>
Friend Class SrtOutput
    Implements IStatisticsSource

    Private ReadOnly _name As String
    Private _lastError As VCExceptionEventArgs

    ''' <summary>
    ''' The session sending on this output, Nothing while none is.
    ''' </summary>
    Friend Session As SrtSession

    Public Sub New(name As String)
        _name = name
    End Sub

    ''' <summary>
    ''' The last error reported, Nothing when none has been since the last Reset.
    ''' </summary>
    Public ReadOnly Property LastError As VCExceptionEventArgs
        Get
            Return _lastError
        End Get
    End Property

    Public Sub OnError(e As VCExceptionEventArgs)
        _lastError = e
        VCLogging.WriteError(e.Exception, _name & "." & e.Source)
    End Sub

    Public Function GetStatistics(Reset As Boolean) As SRT.SRT_TRACEBSTATS Implements IStatisticsSource.GetStatistics
        Dim s As SrtSession = Session
        If s Is Nothing Then Return New SRT.SRT_TRACEBSTATS
        Return s.GetStatistics(Reset)
    End Function

    Public Function GetName() As String Implements IStatisticsSource.GetName
        Return _name
    End Function

    ''' <summary>
    ''' Starts the interval counters again and forgets the last error.
    ''' </summary>
    Public Sub Reset() Implements IResettable.Reset
        _lastError = Nothing
        GetStatistics(True)
    End Sub

End Class
