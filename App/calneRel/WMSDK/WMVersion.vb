Namespace calneRel.WMSDK
''' <summary>
''' Windows Media format versions, as a profile reports and a profile manager takes them: the major
''' version in the high word.
''' </summary>
Public Enum WMVersion As Integer
    V4_0 = &H40000
    V7_0 = &H70000
    V8_0 = &H80000
    V9_0 = &H90000
End Enum
End Namespace
