' COM interface with Start and a GetStatus that reports running and connected flags as ByRef
' Booleans.
Imports System.Runtime.InteropServices

<InterfaceType(ComInterfaceType.InterfaceIsIUnknown),
 Guid("E96F4492-E40A-42E4-8EF3-9A471D6B7391")>
Friend Interface IStatusSource
    <PreserveSig()>
    Function Start() As Integer
    <PreserveSig()>
    Function GetStatus(ByRef running As Boolean, ByRef connected As Boolean) As Integer
End Interface
