' COM interface whose first method, Configure, takes an IReservedVTable and flags; the Junk
' members only fill the following method-table slots.
Imports System.Runtime.InteropServices

<ComImport(),
 InterfaceType(ComInterfaceType.InterfaceIsIUnknown),
 System.Security.SuppressUnmanagedCodeSecurity(),
 Guid("a0cade0f-06d5-4cf4-a1c7-f3cdd725aa75")>
Friend Interface IComponentHost
    Sub Configure(<[In]()> ByVal table As IReservedVTable, <[In]()> ByVal flags As Integer)
    Sub Junk2()
    Sub Junk3()
    Sub Junk4()
    Sub Junk5()
    Sub Junk6()
End Interface
