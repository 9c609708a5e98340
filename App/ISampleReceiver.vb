' COM callback taking a DirectShowLib IMediaSample; PreserveSig returns its status as an Integer.
Imports System.Runtime.InteropServices

<Guid("ED0CD3AB-3B6B-422b-A56F-BD71006472FC"),
 InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
Friend Interface ISampleReceiver
    <PreserveSig()>
    Function Receive(ByVal sample As DirectShowLib.IMediaSample) As Integer
End Interface
