' COM interface whose PreserveSig GetCount returns the native method's result directly as the
' count.
Imports System.Runtime.InteropServices

<InterfaceType(ComInterfaceType.InterfaceIsIUnknown),
 Guid("A697500A-B28D-4FB0-BBB9-F2831760D5CF")>
Friend Interface ICountable
    <PreserveSig()>
    Function GetCount() As Integer
End Interface
