' Converts colours between the GraphicsEngine float colour type, with channels from 0 to 1, and
' the byte-based Color type, with channels from 0 to 255.
Imports GraphicsEngine

Namespace calneRel
    Public Class GTHelper

        Public Shared Function ToColor(c As ColorF) As Color
            Return Color.FromArgb(ToByteValue(c.A), ToByteValue(c.R), ToByteValue(c.G), ToByteValue(c.B))
        End Function

        Public Shared Function ToColorF(c As Color) As ColorF
            Dim out As New ColorF
            out.A = c.A : out.A = out.A / 255
            out.R = c.R : out.R = out.R / 255
            out.G = c.G : out.G = out.G / 255
            out.B = c.B : out.B = out.B / 255
            Return out
        End Function

        ''' <summary>
        ''' Clamps the value to the range 0 to 1 and then scales it. CInt rounds half to even, so
        ''' 0.5 becomes 127.5 and rounds to 128.
        ''' </summary>
        Private Shared Function ToByteValue(value As Single) As Integer
            If value > 1 Then value = 1
            If value < 0 Then value = 0
            Return CInt(value * 255)
        End Function

    End Class

End Namespace
