''' <summary>
''' Values are the usual numeric font weights.
''' </summary>
Public Enum GraphicsFontWeight As Integer
    Thin = 100
    Light = 300
    Normal = 400
    Medium = 500
    Bold = 700
    Black = 900
End Enum
