''' <summary>
''' Palette names the designer file sets on UIButton.PaletteMode; the button ignores the value.
''' </summary>
Public Enum UIPaletteMode
    VS2010LightBlue
End Enum
