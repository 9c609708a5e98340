' Defines video export event codes that start at &H8000 (32768), with the next two at &H8001 and
' &H8002.
Namespace calneRel
Public Enum VideoExportEventCode
    User = &H8000
    StopTimeIsNull = &H8001
    TimeMismatch = &H8002
End Enum
End Namespace
