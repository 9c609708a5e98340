' Declares the same interface Guid and the same first eleven methods as IAudioStream, so both
' declarations describe one native method table and differ only in its twelfth slot. Because the
' interface is IUnknown-based, the native object is reached through that table in declaration
' order, so the members here must stay in this order.
Imports System.Runtime.InteropServices

<InterfaceType(ComInterfaceType.InterfaceIsIUnknown),
 Guid("1CB9AD4C-DBFA-4c32-B178-C2F568A703B2")>
Friend Interface IAudioStreamLegacy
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
    ''' Occupies the slot where IAudioStream declares GetService; here it takes an interface Guid
    ''' and returns a handle through sharedHandle.
    ''' </summary>
    <PreserveSig()>
    Function GetSharedHandle(ByRef interfaceId As Guid, ByRef sharedHandle As IntPtr) As Integer
End Interface
