' Designer choices for text weight and style, named after members of WPF FontWeights and
' FontStyles.
Imports System.ComponentModel.Design

Public Enum DesignFontWeights
    Black
    Bold
    DemiBold
    ExtraBlack
    ExtraBold
    ExtraLight
    Heavy
    Light
    Medium
    Normal
    Regular
    SemiBold
    Thin
    UltraBlack
    UltraBold
    UltraLight
End Enum

Public Enum DesignFontStyles
    Italic
    Normal
    Oblique
End Enum
