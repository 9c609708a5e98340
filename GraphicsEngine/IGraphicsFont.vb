''' <summary>
''' Describes a font's settings as readable and writable properties, switches each text decoration
''' on or off by location through the default indexer, and returns the fonts used for display as a
''' GraphicsFontBase array.
''' </summary>
Public Interface IGraphicsFont
    Inherits IGraphicsInterface

    Property Name As String
    Property [Size] As Single
    Property Style As GraphicsFontStyle
    Default Property Decorations(ByVal d As GraphicsTextDecorationLocation) As Boolean
    Property FillColor As ColorF

    Function GetDisplayFonts() As GraphicsFontBase()

    Property Weight As GraphicsFontWeight
    Property Stretch As GraphicsFontStretch
End Interface
