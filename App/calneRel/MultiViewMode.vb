' Enumerates multi-view layouts as Integer values, starting from None at zero.
Namespace calneRel
Public Enum MultiViewMode As Integer
    None
    LeftRight
    TopBottom
    LeftRightMargin
    LeftRight3D
    TopBottom3D
    PIPTopLeft
    PIPTopRight
    PIPBottomLeft
    PIPBottomRight
    Quad
    QuadMargin
End Enum
End Namespace
