''' <summary>
''' A floating point colour; each channel runs from 0 to 1.
''' </summary>
Public Structure ColorF
    Public A As Single
    Public R As Single
    Public G As Single
    Public B As Single
End Structure
