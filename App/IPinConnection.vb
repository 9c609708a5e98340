' COM interface for configuring a pin, either with a BitmapInfoHeader and frame duration or with a
' DirectShowLib AMMediaType. It can also try a media type with flags and connect an
' ISampleReceiver, whose Receive takes IMediaSample objects.
Imports System.Runtime.InteropServices
Imports DirectShowLib

<InterfaceType(ComInterfaceType.InterfaceIsIUnknown),
 Guid("5FF0885C-A309-44dc-A72D-D44978A9760C")>
Friend Interface IPinConnection
    <PreserveSig()>
    Function SetVideoInfo(ByVal header As BitmapInfoHeader, ByVal frameDuration As Long) As Integer
    <PreserveSig()>
    Function SetMediaType(<MarshalAs(UnmanagedType.LPStruct)> ByVal amt As AMMediaType) As Integer
    <PreserveSig()>
    Function TryConnect(<MarshalAs(UnmanagedType.LPStruct)> ByVal mediaType As AMMediaType, ByVal flags As Integer) As Integer
    <PreserveSig()>
    Function Connect(ByVal receiver As ISampleReceiver) As Integer
End Interface
