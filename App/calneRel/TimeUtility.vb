Namespace calneRel
''' <summary>
''' Converts milliseconds to and from the media time unit (100 nanoseconds).
''' </summary>
Public Module TimeUtility

    Private Const TicksPerMillisecond As Long = 10000

    Public Function MillisecondsToTime(ByVal ms As Integer) As Long
        Return ms * TicksPerMillisecond
    End Function

    Public Function TimeToMilliseconds(ByVal time As Long) As Integer
        Return CInt(time \ TicksPerMillisecond)
    End Function

End Module
End Namespace
