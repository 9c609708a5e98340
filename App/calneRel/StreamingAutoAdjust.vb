' Lists the streaming auto-adjust modes. They have no explicit values, so they are 0, 1 and 2, and
' reordering them renumbers them.
Namespace calneRel
Public Enum StreamingAutoAdjust
    None
    DropFrames
    DegradeQuality
End Enum
End Namespace
