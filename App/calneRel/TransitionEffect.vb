' Lists transition effects. The first nine run from 0 to 8, later ones use spaced values, the
' reverse variants step by 2 from 40, and Cut is 100.
Namespace calneRel
Public Enum TransitionEffect
    Fade = 0
    Zoom = 1
    Wipe = 2
    Slide = 3
    Fly = 4
    CrossZoom = 5
    FlyRotate = 6
    Cube = 7
    CubeZoom = 8
    VerticalWipe = 20
    VerticalSlide = 25
    Merge = 30
    WipeReverse = 40
    SlideReverse = 42
    VerticalWipeReverse = 44
    VerticalSlideReverse = 46
    Cut = 100
End Enum
End Namespace
