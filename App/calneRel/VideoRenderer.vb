' Selects the video renderer: VMR9 at 0 or EVR at 1.
Namespace calneRel
Public Enum VideoRenderer
    VMR9 = 0
    EVR = 1
End Enum
End Namespace
