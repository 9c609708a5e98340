' COM interface over a key-value store, read by count, then by index, then by PropertyKey. Because
' it lacks PreserveSig, a failing HRESULT is raised as an exception instead of being returned.
Imports System.Runtime.InteropServices

<Guid("886d8eeb-8cf2-4446-8d02-cdba1dbdcf99"),
 InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
Friend Interface IPropertyCollection
    Function GetCount(<Out()> ByRef count As Integer) As Integer
    Function GetItem(ByVal index As Integer, <Out()> ByRef key As PropertyKey) As Integer
    Function GetValue(ByRef key As PropertyKey, <Out()> ByRef value As PropertyValue) As Integer
    Function SetValue(ByRef key As PropertyKey, ByRef value As PropertyValue) As Integer
    Function Clear() As Integer
End Interface
