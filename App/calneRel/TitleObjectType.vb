' Distinguishes text title objects (0) from image title objects (1).
Namespace calneRel
Public Enum TitleObjectType
    Text = 0
    Image = 1
End Enum
End Namespace
