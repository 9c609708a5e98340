' ComImport COM interface built on the MediaFoundation library's IMFMediaType, IMFSample and
' PropVariant types. Streams are selected by index, output types are enumerated and set,
' properties are set by Guid key, and ProcessOutput returns a sample with status, flags and a
' timestamp. PreserveSig leaves every HRESULT for the caller to check, and the declaration order
' must match the native method table.
Imports System.Runtime.InteropServices
Imports MediaFoundation
Imports MediaFoundation.Misc

<ComImport(),
 InterfaceType(ComInterfaceType.InterfaceIsIUnknown),
 Guid("70ae66f2-c809-4e4f-8915-bdcb406b7993"),
 System.Security.SuppressUnmanagedCodeSecurity()>
Friend Interface IMediaTransform
    <PreserveSig()>
    Function GetStreamSelection(ByVal streamIndex As Integer, <MarshalAs(UnmanagedType.Bool)> ByRef selected As Boolean) As Integer
    <PreserveSig()>
    Function SetStreamSelection(ByVal streamIndex As Integer, <MarshalAs(UnmanagedType.Bool)> ByVal selected As Boolean) As Integer
    <PreserveSig()>
    Function GetOutputAvailableType(ByVal streamIndex As Integer, ByVal typeIndex As Integer, ByRef mediaType As IMFMediaType) As Integer
    <PreserveSig()>
    Function GetInputCurrentType(ByVal streamIndex As Integer, ByRef mediaType As IMFMediaType) As Integer
    <PreserveSig()>
    Function SetOutputType(ByVal streamIndex As Integer, ByVal flags As IntPtr, ByVal mediaType As IMFMediaType) As Integer
    ''' <summary>
    ''' LPStruct passes the key Guid by pointer rather than by value.
    ''' </summary>
    <PreserveSig()>
    Function SetProperty(<[In](), MarshalAs(UnmanagedType.LPStruct)> ByVal key As Guid, <[In]()> ByVal value As PropVariant) As Integer
    <PreserveSig()>
    Function ProcessOutput(ByVal streamIndex As Integer, ByVal flags As Integer, ByRef status As Integer, ByRef outputFlags As Integer, ByRef timestamp As Long, ByRef sample As IMFSample) As Integer
    <PreserveSig()>
    Function Flush(ByVal dwStreamIndex As Integer) As Integer
    <PreserveSig()>
    Function GetService(ByVal streamIndex As Integer, <[In](), MarshalAs(UnmanagedType.LPStruct)> ByVal serviceGuid As Guid, <[In](), MarshalAs(UnmanagedType.LPStruct)> ByVal interfaceId As Guid, <MarshalAs(UnmanagedType.IUnknown)> ByRef service As Object) As Integer
    ''' <summary>
    ''' With no out parameter, the Integer it returns is the native method's whole result.
    ''' </summary>
    <PreserveSig()>
    Function GetStreamCount() As Integer
End Interface
