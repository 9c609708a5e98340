' COM interface for reading captured frames: GetBuffer yields a data pointer, a frame count,
' BufferFlags and two positions, and ReleaseBuffer takes the number of frames read. Each method
' returns its native status as an Integer.
Imports System.Runtime.InteropServices

<InterfaceType(ComInterfaceType.InterfaceIsIUnknown),
 Guid("C8ADBD64-E71E-48a0-A4DE-185C395CD317")>
Friend Interface IAudioCaptureBuffer
    <PreserveSig()>
    Function GetBuffer(<Out()> ByRef dataBuffer As IntPtr, <Out()> ByRef numFramesToRead As Integer, <Out()> ByRef bufferFlags As BufferFlags, <Out()> ByRef devicePosition As Long, <Out()> ByRef qpcPosition As Long) As Integer
    <PreserveSig()>
    Function ReleaseBuffer(ByVal numFramesRead As Integer) As Integer
    <PreserveSig()>
    Function GetNextPacketSize(<Out()> ByRef numFramesInNextPacket As Integer) As Integer
End Interface
