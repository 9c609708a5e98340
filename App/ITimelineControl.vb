' Dual COM interface giving index-addressed get and set pairs for position, volume and duration.
' Position and duration are 64-bit Long values, and volume is a 32-bit Integer. As a dual
' interface, its methods follow the inherited IUnknown and IDispatch slots, and each returns its
' HRESULT through PreserveSig.
Imports System.Runtime.InteropServices

<ComImport(),
 InterfaceType(ComInterfaceType.InterfaceIsDual),
 Guid("07ee8756-8d86-4163-8c80-9e5df089d0de")>
Friend Interface ITimelineControl
    <PreserveSig()>
    Function GetPosition(ByVal index As Integer, ByRef position As Long) As Integer
    <PreserveSig()>
    Function SetPosition(ByVal index As Integer, ByVal position As Long) As Integer
    <PreserveSig()>
    Function GetVolume(ByVal index As Integer, ByRef volume As Integer) As Integer
    <PreserveSig()>
    Function SetVolume(ByVal index As Integer, ByVal volume As Integer) As Integer
    <PreserveSig()>
    Function GetDuration(ByVal index As Integer, ByRef duration As Long) As Integer
    <PreserveSig()>
    Function SetDuration(ByVal index As Integer, ByVal duration As Long) As Integer
End Interface
