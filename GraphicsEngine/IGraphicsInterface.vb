''' <summary>
''' Common base of the graphics interfaces; it adds no members of its own.
''' </summary>
Public Interface IGraphicsInterface
End Interface
