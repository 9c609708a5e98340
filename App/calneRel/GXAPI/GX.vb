' Value types describing how a swap chain is set up and presented.
Namespace calneRel.GXAPI
''' <summary>
''' Because None is 0, a default GXSwapChainParameters has no format chosen.
''' </summary>
Public Enum GXFormat
    None = 0
    X8R8G8B8 = 22
    A8R8G8B8 = 21
End Enum

Public Enum GXPresentType
    Discard
    Sync
    FlipEx
End Enum

Public Structure GXSwapChainParameters
    Public Format As GXFormat
    Public PresentType As GXPresentType
    Public Buffers As Integer
    Public RenderSize As Size
    Public RenderSizeFixed As Boolean
    Public Handle As IntPtr
    Public DisplaySize As Size
End Structure

End Namespace
