Namespace calneRel
''' <summary>
''' The delay of an input's audio, in media time units (100 ns), as the delay dialog sets it.
''' </summary>
Public Class AudioDelayFilter
    Public Property Delay As Long
End Class
End Namespace
