' Reports streaming state as OK at 0 or Degraded at 100.
Namespace calneRel
Public Enum StreamingState
    OK = 0
    Degraded = 100
End Enum
End Namespace
