''' <summary>
''' Maps floating-point audio samples to the range -1 to 1, either as 16-bit PCM values or as
''' clamped floats, with NaN treated as silence.
''' </summary>
Friend Class SampleConverter

    Public Shared Function ToPcm16(ByVal a As Single) As Short
        ' NaN fails both range comparisons, so it is checked first.
        If Single.IsNaN(a) Then
            Return 0
        ElseIf (a > 1.0F) Then
            Return Short.MaxValue
        ElseIf (a < -1.0F) Then
            Return Short.MinValue
        Else
            ' CShort rounds half to even, so 0.5 gives 16383.5, which becomes 16384; -1.0 gives
            ' -32767, while only inputs below -1 reach Short.MinValue.
            Return CShort(a * Short.MaxValue)
        End If
    End Function

    Public Shared Function Clamp(ByVal a As Single) As Single
        If Single.IsNaN(a) Then
            Return 0
        ElseIf (a > 1.0F) Then
            Return 1.0F
        ElseIf (a < -1.0F) Then
            Return -1.0F
        Else
            Return a
        End If
    End Function

End Class
