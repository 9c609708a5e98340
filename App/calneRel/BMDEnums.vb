' Declares a COM iterator class and fixed-value enumerations for 4K mode status, 4K link modes,
' filter properties and card properties. Creating the class through New goes through COM, using
' the class Guid. Next passes a device interface back through its ByRef out parameter.
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices

Namespace calneRel

<ComImport, ClassInterface(ClassInterfaceType.None), Guid("1F2E109A-8F4F-49E4-9203-135595CB6FA5"), TypeLibType(TypeLibTypeFlags.FCanCreate)>
Public Class CDeckLinkIteratorClass

    Implements CDeckLinkIterator, IDeckLinkIterator

    ''' <summary>
    ''' InternalCall means the runtime forwards the call to the COM object, so the empty body never
    ''' runs.
    ''' </summary>
    <MethodImpl(MethodImplOptions.InternalCall)>
    Public Overridable Sub [Next](<MarshalAs(UnmanagedType.Interface)> <Out> ByRef deckLinkInstance As IDeckLink) Implements IDeckLinkIterator.[Next]
    End Sub

End Class

Public Enum EBfn4KModeStatus
    BFN_4K_MODE_STATUS_NOT_SUPPORTED = 0
    ''' <summary>
    ''' This shares 0 with BFN_4K_MODE_STATUS_NOT_SUPPORTED, so the two cannot be told apart by
    ''' value.
    ''' </summary>
    BFN_4K_MODE_STATUS_DISABLED = 0
    BFN_4K_MODE_STATUS_SUPPORTED = &H1
    BFN_4K_MODE_STATUS_AVAILABLE = &H2
    BFN_4K_MODE_STATUS_ENABLED = &H3
End Enum

Public Enum EBfn4KMode
    BFN_4K_MODE_NOT_SET = 0
    BFN_4K_MODE_QUAD_LINK = 1
    BFN_4K_MODE_QUAD_LINK_TWO_CARDS = 2
    BFN_4K_MODE_DUAL_3G = 3
    BFN_4K_MODE_DUAL_3G_TWO_CARDS = 4
End Enum

Public Enum EBfnFilterControlProperty
    BFN_PROPERTY_4K_MODE_STATUS = 1
    ''' <summary>
    ''' This implicitly takes 2, and the next member takes 3, counting on from the explicit 1.
    ''' </summary>
    BFN_PROPERTY_4K_MODE
    BFN_PROPERTY_4K_MODE_AVAILABLE
    BFN_PROPERTY_COMBINE_VBIVANC_WITH_VIDEO = 10
End Enum

Public Enum EBlueCardProperty
    VIDEO_MODE_EXT_OUTPUT = 139
    VIDEO_MODE_EXT_INPUT = 140
    ENABLE_NATIVE_UHD_INPUT = 147
End Enum

End Namespace
