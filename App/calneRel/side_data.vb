' Holds a native pointer and two integers. Copying the structure copies only the address, not the
' data it points to.
Namespace calneRel
Public Structure side_data
    Public data As IntPtr
    Public size As Integer
    Public type As Integer
End Structure
End Namespace
