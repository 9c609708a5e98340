' ComImport COM interface for video-processor queries and adjustments, using DXVA2 types from the
' MediaFoundation.EVR namespace. It fetches a device, processor capabilities and support, procamp
' ranges and values, and filter ranges and values, and it sets a device mode. Each PreserveSig
' method returns its HRESULT, and the native method table follows this declaration order.
Imports System.Runtime.InteropServices
Imports MediaFoundation.EVR

<ComImport(),
 InterfaceType(ComInterfaceType.InterfaceIsIUnknown),
 System.Security.SuppressUnmanagedCodeSecurity(),
 Guid("6AB0000C-FECE-4d1f-A2AC-A9573530656E")>
Friend Interface IVideoProcessorService
    <PreserveSig()>
    Function GetDevice(ByRef deviceType As Integer, <Out()> ByRef device As IntPtr) As Integer
    <PreserveSig()>
    Function GetVideoProcessorCaps(<[In](), Out(), MarshalAs(UnmanagedType.LPStruct)> ByVal processorGuid As Guid, ByRef caps As DXVA2VideoProcessorCaps) As Integer
    <PreserveSig()>
    Function GetVideoProcessorCount(ByRef processorGuid As Guid) As Integer
    ''' <summary>
    ''' The processor Guid is marshaled In/Out by pointer through LPStruct.
    ''' </summary>
    <PreserveSig()>
    Function GetSupportedProcessor(<[In](), Out(), MarshalAs(UnmanagedType.LPStruct)> ByVal processorGuid As Guid) As Integer
    <PreserveSig()>
    Function GetProcAmpRange(ByVal procAmpCap As Integer, ByRef range As DXVA2ValueRange) As Integer
    <PreserveSig()>
    Function GetProcAmpValues(ByVal procAmp As DXVA2ProcAmp, ByRef values As DXVA2ProcAmpValues) As Integer
    <PreserveSig()>
    Function SetProcAmpValues(ByVal procAmp As DXVA2ProcAmp, ByRef values As DXVA2ProcAmpValues) As Integer
    <PreserveSig()>
    Function GetFilterRange(ByVal filter As DXVA2Filters, ByRef range As DXVA2ValueRange) As Integer
    <PreserveSig()>
    Function GetFilterValue(ByVal filter As DXVA2Filters, ByRef value As Integer) As Integer
    ''' <summary>
    ''' U4 marshals the filter value as an unsigned 32-bit number, passed by reference in both
    ''' directions.
    ''' </summary>
    <PreserveSig()>
    Function SetFilterValue(ByVal filter As DXVA2Filters, <[In](), Out(), MarshalAs(UnmanagedType.U4)> ByRef value As Integer) As Integer
    <PreserveSig()>
    Function GetFilterCount(ByRef count As Integer) As Integer
    <PreserveSig()>
    Function SetDeviceMode(ByVal mode As Integer) As Integer
End Interface
