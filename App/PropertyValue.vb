Imports System.Runtime.InteropServices

''' <summary>
''' A value of an IPropertyCollection entry, laid out as the native property variant: the type tag,
''' three reserved words, then the value, at most two pointers wide.
''' </summary>
<StructLayout(LayoutKind.Sequential)>
Friend Structure PropertyValue
    Public ValueType As Short
    Public Reserved1 As Short
    Public Reserved2 As Short
    Public Reserved3 As Short
    Public Data1 As IntPtr
    Public Data2 As IntPtr
End Structure
