''' <summary>
''' Converts between linear gain values and percent or MIDI scales using a fourth-power curve: the
''' forward functions take the fourth root of the linear value, and the inverse functions raise the
''' fraction to the fourth power. The signed variants map -1..1 to -100..100 linearly, without the
''' curve. Inputs at or above full scale clamp to the top value.
''' </summary>
Public Class VolumeCurve
    Public Shared Function LinearToPercent(ByVal val As Single) As Integer
        If val >= 1.0F Then Return 100
        ' For example, 0.0625 ^ 0.25 = 0.5, which gives 50.
        Return CInt((val ^ 0.25) * 100.0)
    End Function
    Public Shared Function LinearToPercentExact(ByVal val As Single) As Single
        If val >= 1.0F Then Return 100.0F
        Return CSng((val ^ 0.25) * 100.0)
    End Function
    Public Shared Function LinearToMidiValue(ByVal val As Single) As Integer
        If val >= 1.0F Then Return 127
        If val < 0.0F Then Return 0
        ' 0.0625 maps to 63.5, which CInt rounds to the even value 64.
        Return CInt((val ^ 0.25) * 127.0)
    End Function
    Public Shared Function SignedLinearToPercent(ByVal val As Single) As Integer
        If val >= 1.0F Then Return 100
        If val <= -1.0F Then Return -100
        Return CInt(CSng((val * 100.0F)))
    End Function
    Public Shared Function PercentToLinear(ByVal val As Integer) As Single
        If val >= 100 Then Return 1
        Dim fraction As Single = CSng(val / 100.0)
        ' This is the inverse of LinearToPercent: 50 gives 0.5 ^ 4 = 0.0625.
        Return CSng(fraction ^ 4)
    End Function
    Public Shared Function PercentToLinearExact(ByVal val As Single) As Single
        If val >= 100.0F Then Return 1.0F
        Dim fraction As Single = (val / 100.0F)
        Return CSng(fraction ^ 4)
    End Function
    Public Shared Function PercentToSignedLinear(ByVal val As Integer) As Single
        If val > 100 Then Return 1.0F
        If val < -100 Then Return -1.0F
        Return CSng(val / 100.0)
    End Function
End Class
