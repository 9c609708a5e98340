' Selects the video system: PAL is 0, NTSC is 1 and FILM is 2.
Namespace calneRel
Public Enum VideoSystem
    PAL = 0
    NTSC = 1
    FILM = 2
End Enum
End Namespace
