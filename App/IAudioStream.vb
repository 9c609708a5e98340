' COM interface controlling an audio stream. Initialize takes a share mode, stream flags, buffer
' duration, periodicity, a format pointer and a session Guid. Later methods query buffer size,
' latency, padding and formats, drive Start, Stop and Reset, and fetch services by interface Guid.
' Every method is PreserveSig, so callers must check the returned Integer status themselves.
Imports System.Runtime.InteropServices

<InterfaceType(ComInterfaceType.InterfaceIsIUnknown),
 Guid("1CB9AD4C-DBFA-4c32-B178-C2F568A703B2")>
Friend Interface IAudioStream
    <PreserveSig()>
    Function Initialize(ByVal shareMode As AudioShareMode, ByVal streamFlags As AudioStreamFlags, ByVal bufferDuration As Long, ByVal periodicity As Long, <[In]()> ByVal format As IntPtr, <[In]()> ByRef audioSessionGuid As Guid) As Integer
    <PreserveSig()>
    Function GetBufferSize(<Out()> ByRef bufferSize As UInteger) As Integer
    <PreserveSig()>
    Function GetStreamLatency(<Out()> ByRef streamLatency As Long) As Integer
    <PreserveSig()>
    Function GetCurrentPadding(<Out()> ByRef currentPadding As Integer) As Integer
    <PreserveSig()>
    Function IsFormatSupported(ByVal shareMode As AudioShareMode, <[In]()> ByVal format As IntPtr, <Out()> ByRef closestMatch As IntPtr) As Integer
    <PreserveSig()>
    Function GetMixFormat(<Out()> ByRef deviceFormat As IntPtr) As Integer
    <PreserveSig()>
    Function GetDevicePeriod(<Out()> ByRef defaultDevicePeriod As Long, <Out()> ByRef minimumDevicePeriod As Long) As Integer
    <PreserveSig()>
    Function Start() As Integer
    <PreserveSig()>
    Function [Stop]() As Integer
    <PreserveSig()>
    Function Reset() As Integer
    <PreserveSig()>
    Function SetEventHandle(ByVal eventHandle As IntPtr) As Integer
    ''' <summary>
    ''' GetService returns the requested interface as an IUnknown-marshaled Object for the caller to
    ''' cast.
    ''' </summary>
    <PreserveSig()>
    Function GetService(ByRef interfaceId As Guid, <Out(), MarshalAs(UnmanagedType.IUnknown)> ByRef service As Object) As Integer
End Interface
