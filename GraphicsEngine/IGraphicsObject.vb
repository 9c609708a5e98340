''' <summary>
''' Adds only visibility on top of the shared graphics interface.
''' </summary>
Public Interface IGraphicsObject
    Inherits IGraphicsInterface
    ''' <summary>
    ''' Gets or sets a value indicating if the Object should be visible
    ''' </summary>
    Property Visible As Boolean
End Interface
