Namespace calneRel
''' <summary>
''' The kind of an input, as the input classes set it in their constructors.
''' </summary>
Public Enum VideoType
    Blank
    Mix
    Replay
    ReplayPreview
    SRT
End Enum
End Namespace
