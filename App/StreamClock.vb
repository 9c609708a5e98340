''' <summary>
''' The replay session's clock: ElapsedTicks() is the time since it was made in 100 ns ticks, from the
''' high-resolution counter, so it never steps with the wall clock.
''' </summary>
Friend Class StreamClock

    Private ReadOnly m_Watch As Stopwatch = Stopwatch.StartNew()

    Public Function ElapsedTicks() As Long
        Return CLng(m_Watch.ElapsedTicks * (10000000.0R / Stopwatch.Frequency))
    End Function

End Class
