''' <summary>
''' One font family offered for display, as returned by IGraphicsFont.GetDisplayFonts.
''' </summary>
Public Class GraphicsFontBase
End Class
