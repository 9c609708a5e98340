Namespace calneRel
''' <summary>
''' A picture's place in the output as a matrix: the identity fills it.
''' </summary>
Public Class MatrixPosition
    Public Property Matrix As SlimDX.Matrix = New SlimDX.Matrix With {.M11 = 1, .M22 = 1, .M33 = 1, .M44 = 1}
End Class
End Namespace
