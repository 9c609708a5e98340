''' <summary>
''' Names what has been invalidated, as None (0), Composition (1) or Render (2), stored as an
''' Integer.
''' </summary>
Public Enum InvalidatedType As Integer
    None = 0
    Composition = 1
    Render = 2
End Enum
