' COM interface for writing frames: GetBuffer returns a pointer for the requested frame count, and
' ReleaseBuffer takes the frames written plus BufferFlags.
Imports System.Runtime.InteropServices

<InterfaceType(ComInterfaceType.InterfaceIsIUnknown),
 Guid("F294ACFC-3146-4483-A7BF-ADDCA7C260E2")>
Friend Interface IAudioRenderBuffer
    <PreserveSig()>
    Function GetBuffer(ByVal numFramesRequested As Integer, <Out()> ByRef dataBufferPointer As IntPtr) As Integer
    <PreserveSig()>
    Function ReleaseBuffer(ByVal numFramesWritten As Integer, ByVal bufferFlags As BufferFlags) As Integer
End Interface
