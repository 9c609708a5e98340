Namespace calneRel
''' <summary>
''' One object of a title, as listed by the title menu: its name and the graphics object that draws
''' it.
''' </summary>
Public Class TitleObject
    Public Name As String
    Public Type As TitleObjectType
    Public GraphicsObject As Object

    Public Overrides Function ToString() As String
        Return Name
    End Function

    ''' <summary>
    ''' True when the graphics object can be shown and hidden.
    ''' </summary>
    Public ReadOnly Property SupportsVisible As Boolean
        Get
            Return TypeOf GraphicsObject Is GraphicsEngine.IGraphicsObject
        End Get
    End Property

    ''' <summary>
    ''' The graphics object as that interface, or Nothing when it does not implement it.
    ''' </summary>
    Public Function GetInterface(ByVal t As Type) As Object
        If GraphicsObject IsNot Nothing AndAlso t.IsInstanceOfType(GraphicsObject) Then Return GraphicsObject
        Return Nothing
    End Function
End Class
End Namespace
