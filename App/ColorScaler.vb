''' <summary>
''' Colour arithmetic of the panels.
''' </summary>
Friend NotInheritable Class ColorScaler

    ''' <summary>
    ''' The colour with each component multiplied by factor, held to 0-255: 1.5 makes it lighter.
    ''' </summary>
    Public Shared Function RelativeAdd(ByVal colour As Color, ByVal factor As Double) As Color
        Return Color.FromArgb(colour.A, Scale(colour.R, factor), Scale(colour.G, factor), Scale(colour.B, factor))
    End Function

    Private Shared Function Scale(ByVal value As Byte, ByVal factor As Double) As Integer
        Return CInt(Math.Max(0, Math.Min(255, value * factor)))
    End Function

End Class
