''' <summary>
''' Supplies SlideInFilter with a cubic curve, returning its input multiplied by itself three times.
''' </summary>
Friend Class CubicEasing
    Inherits SlideInFilter

    Public Sub New(ByVal start As Single, ByVal an As Single)
        MyBase.New(start, an)

    End Sub


    Protected Overrides Function Cube(ByVal i As Single) As Single
        Return i * i * i
    End Function

End Class
