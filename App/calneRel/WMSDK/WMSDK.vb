' Gives managed code COM access to Windows Media Format SDK interfaces for building and inspecting
' profiles. A profile manager creates, loads or saves IWMProfile objects, and a profile hands out,
' adds and removes IWMStreamConfig objects for its streams. INSSBuffer exposes a sample's native
' memory and length. Each interface derives from IUnknown, so the declared members must stay in
' native vtable order or calls reach the wrong method.
Imports System.Runtime.InteropServices
Imports System.Text

Namespace calneRel.WMSDK
''' <summary>
''' Members without PreserveSig are Subs, so the runtime turns a failing HRESULT into an exception
''' instead of returning it.
''' </summary>
<ComImportAttribute(), Guid("96406BDB-2B2B-11D3-B36B-00C04F6108FF"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)> _
Public Interface IWMProfile
    Sub GetVersion(<Out()> ByRef pdwVersion As WMVersion)
    ''' <summary>
    ''' The StringBuilder receives the text and the ByRef count is passed both in and out, so the
    ''' builder needs capacity for the returned text.
    ''' </summary>
    Sub GetName(<Out()> ByVal pwszName As StringBuilder, ByRef pcchName As Integer)
    Sub SetName(<[In]()> ByVal pwszName As String)
    Sub GetDescription(<Out()> ByVal pwszDescription As StringBuilder, ByRef pcchDescription As Integer)
    Sub SetDescription(<[In]()> ByVal pwszDescription As String)
    Sub GetStreamCount(<Out()> ByRef pcStreams As Integer)
    ''' <summary>
    ''' GetStream takes a position counted by GetStreamCount, while GetStreamByNumber takes the
    ''' stream's own Short number set through SetStreamNumber.
    ''' </summary>
    Sub GetStream(<[In]()> ByVal dwStreamIndex As Integer, <Out()> ByRef ppConfig As IWMStreamConfig)
    Sub GetStreamByNumber(<[In]()> ByVal wStreamNum As Short, <Out()> ByRef ppConfig As IWMStreamConfig)
    Sub RemoveStream(<[In]()> ByVal pConfig As IWMStreamConfig)
    Sub RemoveStreamByNumber(<[In]()> ByVal wStreamNum As Short)
    Sub AddStream(<[In]()> ByVal pConfig As IWMStreamConfig)
    Sub ReconfigStream(<[In]()> ByVal pConfig As IWMStreamConfig)
    ''' <summary>
    ''' LPStruct passes the Guid by pointer rather than by value.
    ''' </summary>
    Sub CreateNewStream(<[In](), MarshalAs(UnmanagedType.LPStruct)> ByVal guidStreamType As Guid, <Out()> ByRef ppConfig As IWMStreamConfig)
    Sub GetMutualExclusionCount(<Out()> ByRef pcME As Integer)
    ''' <summary>
    ''' Mutual exclusion objects travel as raw IntPtr values, so no wrapper is created and their
    ''' lifetime is left to the caller.
    ''' </summary>
    Sub GetMutualExclusion(<[In]()> ByVal dwMEIndex As Integer, <Out()> ByRef ppME As IntPtr)
    Sub RemoveMutualExclusion(<[In]()> ByVal pME As IntPtr)
    Sub AddMutualExclusion(<[In]()> ByVal pME As IntPtr)
    Sub CreateNewMutualExclusion(<Out()> ByRef ppME As IntPtr)
End Interface

<ComImportAttribute(), Guid("D16679F2-6CA0-472D-8D31-2F5D55AEE155"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)> _
Public Interface IWMProfileManager
    Sub CreateEmptyProfile(<[In]()> ByVal dwVersion As WMVersion, <Out()> ByRef ppProfile As IWMProfile)
    Sub LoadProfileByID(<[In](), MarshalAs(UnmanagedType.LPStruct)> ByVal guidProfile As Guid, <Out()> ByRef ppProfile As IWMProfile)
    Sub LoadProfileByData(<[In]()> ByVal pwszProfile As String, <Out()> ByRef ppProfile As IWMProfile)
    Sub SaveProfile(<[In]()> ByVal pIWMProfile As IWMProfile, <Out()> ByVal pwszProfile As StringBuilder, ByRef pdwLength As Integer)
    Sub GetSystemProfileCount(<Out()> ByRef pcProfiles As Integer)
    Sub LoadSystemProfile(<[In]()> ByVal dwProfileIndex As Integer, <Out()> ByRef ppProfile As IWMProfile)
End Interface

<ComImportAttribute(), Guid("96406BDC-2B2B-11D3-B36B-00C04F6108FF"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)> _
Public Interface IWMStreamConfig
    Sub GetStreamType(<Out()> ByRef pguidStreamType As Guid)
    Sub GetStreamNumber(<Out()> ByRef pwStreamNum As Short)
    Sub SetStreamNumber(<[In]()> ByVal wStreamNum As Short)
    Sub GetStreamName(<Out()> ByVal pwszStreamName As StringBuilder, ByRef pcchStreamName As Short)
    Sub SetStreamName(<[In]()> ByVal pwszStreamName As String)
    Sub GetConnectionName(<Out()> ByVal pwszInputName As StringBuilder, ByRef pcchInputName As Short)
    Sub SetConnectionName(<[In]()> ByVal pwszInputName As String)
    Sub GetBitrate(<Out()> ByRef pdwBitrate As Integer)
    Sub SetBitrate(<[In]()> ByVal pdwBitrate As Integer)
    Sub GetBufferWindow(<Out()> ByRef pmsBufferWindow As Integer)
    Sub SetBufferWindow(<[In]()> ByVal msBufferWindow As Integer)
End Interface

<ComImportAttribute(), Guid("E1CD3524-03D7-11D2-9EED-006097D2D7CF"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)> _
Public Interface INSSBuffer
    ''' <summary>
    ''' PreserveSig returns the HRESULT as the Integer result rather than throwing, so callers must
    ''' check it before using out values such as the buffer pointer.
    ''' </summary>
    <PreserveSig()> Function GetLength(<Out()> ByRef pdwLength As Integer) As Integer
    <PreserveSig()> Function SetLength(<[In]()> ByVal dwLength As Integer) As Integer
    <PreserveSig()> Function GetMaxLength(<Out()> ByRef pdwLength As Integer) As Integer
    <PreserveSig()> Function GetBuffer(<Out()> ByRef ppdwBuffer As IntPtr) As Integer
    <PreserveSig()> Function GetBufferAndLength(<Out()> ByRef ppdwBuffer As IntPtr, <Out()> ByRef pdwLength As Integer) As Integer
End Interface
End Namespace
