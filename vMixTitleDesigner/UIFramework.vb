''' <summary>
''' Makes colour variants by scaling or offsetting each channel and clamping the results. UIButton
''' uses Brighten for its border and hover colours. Both functions return opaque colours, dropping
''' the input's alpha.
''' </summary>
Friend Class UIFramework

    Public Shared Function Brighten(ByVal c As Color, ByVal brightness As Single) As Color
        ' CInt rounds half to even, so 75 × 1.5 = 112.5 gives 112.
        Dim r As Integer = CInt(c.R * brightness)
        Dim g As Integer = CInt(c.G * brightness)
        Dim b As Integer = CInt(c.B * brightness)
        If r > 255 Then r = 255
        If g > 255 Then g = 255
        If b > 255 Then b = 255
        Return Color.FromArgb(r, g, b)
    End Function

    ''' <summary>
    ''' Each channel is kept within 0 to 255 after the amount is added.
    ''' </summary>
    Public Shared Function Add(ByVal c As Color, ByVal amount As Integer) As Color
        Dim r As Integer = Math.Max(0, c.R + amount)
        Dim g As Integer = Math.Max(0, c.G + amount)
        Dim b As Integer = Math.Max(0, c.B + amount)
        If r > 255 Then r = 255
        If g > 255 Then g = 255
        If b > 255 Then b = 255
        Return Color.FromArgb(r, g, b)
    End Function

End Class
