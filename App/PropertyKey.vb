Imports System.Runtime.InteropServices

''' <summary>
''' The key of an IPropertyCollection entry: the property set and the property's number in it.
''' </summary>
<StructLayout(LayoutKind.Sequential)>
Friend Structure PropertyKey
    Public FormatId As Guid
    Public PropertyId As Integer
End Structure
