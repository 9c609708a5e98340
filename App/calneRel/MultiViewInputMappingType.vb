' Multi-view input mapping kinds; Input is 0, and the other kinds are spaced 1000 apart starting
' at 2000.
Namespace calneRel
Public Enum MultiViewInputMappingType
    Input = 0
    Camera = 2000
    Video = 3000
    List = 4000
    Title = 5000
    Image = 6000
    VideoCall = 7000
    Replay = 8000

End Enum

End Namespace
