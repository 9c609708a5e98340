' Declares managed views of native COM interfaces for enumerating capture devices, reading their
' names, and reading or writing their configuration and input/output settings. Each interface is
' ComImport with a fixed GUID and an IUnknown layout, so the runtime calls methods by vtable slot
' in declaration order; reordering, removing or inserting a member shifts every later slot. None
' of them uses PreserveSig, so a failing HRESULT from any call is raised as a COMException instead
' of being returned.
Imports System.Runtime.InteropServices

Namespace calneRel

    <ComImport()>
    <Guid("C418FBDD-0587-48ED-8FE5-640F0A14AF91")>
    <InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface IDeckLink
        ''' <summary>
        ''' The BStr marshalling turns the native string into a managed String and frees the native
        ''' copy.
        ''' </summary>
        Sub GetModelName(<Out(), MarshalAs(UnmanagedType.BStr)> ByRef modelName As String)
        Sub GetDisplayName(<Out(), MarshalAs(UnmanagedType.BStr)> ByRef displayName As String)
    End Interface

    <ComImport()>
    <Guid("50FB36CD-3063-4B73-BDBB-958087F2D8BA")>
    <InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface IDeckLinkIterator
        ''' <summary>
        ''' Next is bracketed because it is a Visual Basic keyword; each call hands back a device
        ''' through the Out parameter.
        ''' </summary>
        Sub [Next](<Out(), MarshalAs(UnmanagedType.Interface)> ByRef deckLinkInstance As IDeckLink)
    End Interface
    <ComImport()>
    <Guid("C679A35B-610C-4D09-B748-1D0478100FC0")>
    <InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface IDeckLinkConfiguration
        ''' <summary>
        ''' Settings come in typed Set/Get pairs keyed by one identifier; the Get forms return
        ''' through ByRef Out parameters, and the flag pair carries booleans as Integer.
        ''' </summary>
        Sub SetFlag(<[In]()> ByVal cfgID As _BMDDeckLinkConfigurationID, <[In]()> ByVal value As Integer)
        Sub GetFlag(<[In]()> ByVal cfgID As _BMDDeckLinkConfigurationID, <Out()> ByRef value As Integer)
        Sub SetInt(<[In]()> ByVal cfgID As _BMDDeckLinkConfigurationID, <[In]()> ByVal value As Long)
        Sub GetInt(<[In]()> ByVal cfgID As _BMDDeckLinkConfigurationID, <Out()> ByRef value As Long)
        Sub SetFloat(<[In]()> ByVal cfgID As _BMDDeckLinkConfigurationID, <[In]()> ByVal value As Double)
        Sub GetFloat(<[In]()> ByVal cfgID As _BMDDeckLinkConfigurationID, <Out()> ByRef value As Double)
        Sub SetString(<[In]()> ByVal cfgID As _BMDDeckLinkConfigurationID, <[In]()> <MarshalAs(UnmanagedType.BStr)> ByVal value As String)
        Sub GetString(<[In]()> ByVal cfgID As _BMDDeckLinkConfigurationID, <Out(), MarshalAs(UnmanagedType.BStr)> ByRef value As String)
        Sub WriteConfigurationToPreferences()
    End Interface
    <ComImport()>
    <Guid("60F58A81-A387-4922-AAAC-998BD9FBE1AA")>
    <InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface IDecklinkIOControl
        ''' <summary>
        ''' Switches are passed as Integer values rather than Boolean, and the 2-suffixed variants
        ''' sit after the methods they extend, so any new method must go at the end to keep the
        ''' slots aligned.
        ''' </summary>
        Sub GetIOFeatures(<Out()> ByRef features As UInteger)
        Sub SetAnalogueOutput(<[In]()> ByVal isComponent As Integer, <[In]()> ByVal setupIs75 As Integer)

        Sub SetVideoInput(<[In]()> ByVal inputIsDigital As Integer, <[In]()> ByVal isComponent As Integer, <[In]()> ByVal setupIs75 As Integer)

        Sub SetDualLinkOutput(<[In]()> ByVal enableDualLinkOutput As Integer)

        Sub SetSingleFieldOutputForSynchronousFrames(<[In]()> ByVal singleFieldOutput As Integer)

        Sub SetHDTVPulldownOnOutput(<[In]()> ByVal enableHDTV32PulldownOnOutput As Integer)

        Sub SetBlackToDeckInCapture(<[In]()> ByVal blackToDeckSetting As UInteger)

        Sub SetAFrameReference(<[In]()> ByVal aFrameReference As UInteger)

        Sub SetCaptureVANCLines(<[In]()> ByVal vancLine1 As UInteger, <[In]()> ByVal vancLine2 As UInteger, <[In]()> ByVal vancLine3 As UInteger)

        Sub SetVideoOutputDownconversionMode(<[In]()> ByVal downconversionMode As UInteger)

        Sub SetAudioInputSource(<[In]()> ByVal audioInputSource As UInteger)

        Sub SetGenlockTiming(<[In]()> ByVal timingOffset As Integer)

        Sub SetVideoOutputDownconversionMode2(<[In]()> ByVal downconversionMode As UInteger, <[In]()> ByVal selectVideoOutputConversionOutputs As UInteger)

        Sub SetCaptureTimecodeSource(<[In]()> ByVal timecodeSource As UInteger)
        Sub SetVideoInput2(<[In]()> ByVal videoSource As UInteger, <[In]()> ByVal setupIs75 As Integer, <[In]()> ByVal componentLevelsSMPTE As Integer)
        Sub SetAnalogueOutput2(<[In]()> ByVal videoOutput As UInteger, <[In]()> ByVal setupIs75 As Integer, <[In]()> ByVal componentLevelsSMPTE As Integer)


    End Interface
End Namespace
