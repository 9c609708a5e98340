''' <summary>
''' Subclass of TrackBarBase that adds only an empty parameterless constructor.
''' </summary>
Friend Class DefaultReplayMiniPanel
    Inherits TrackBarBase

    Public Sub New()
    End Sub
End Class
