''' <summary>
''' Holds a ticker's type, direction and Single speed as settable properties.
''' </summary>
Public Interface IGraphicsTicker
    Inherits IGraphicsInterface

    Property Type As GraphicsTickerType
    Property Direction As GraphicsTickerDirection
    Property Speed As Single
End Interface
