' ComImport COM interface in which only SetInterface, Release, Dispose and Shutdown are named. The
' Junk members hold the slots around them so that the named ones line up with the native table.
Imports System.Runtime.InteropServices

<ComImport(),
 System.Security.SuppressUnmanagedCodeSecurity(),
 InterfaceType(ComInterfaceType.InterfaceIsIUnknown),
 Guid("0CFBAF3A-9FF6-429a-99B3-A2796AF8B89B")>
Friend Interface IServiceContainer
    Sub Junk1()
    Sub Junk2()
    Sub Junk3()
    Sub Junk4()
    Sub Junk5()
    Sub Junk6()
    Sub Junk7()
    Sub Junk8()
    ''' <summary>
    ''' Ninth declared slot; it passes an IUnknown object together with an interface Guid sent by
    ''' pointer.
    ''' </summary>
    Sub SetInterface(<[In](), MarshalAs(UnmanagedType.LPStruct)> ByVal interfaceId As Guid, <MarshalAs(UnmanagedType.IUnknown)> ByVal instance As Object)
    Sub Junk10()
    Sub Junk11()
    Sub Release()
    Sub Dispose()
    Sub Shutdown()
End Interface
