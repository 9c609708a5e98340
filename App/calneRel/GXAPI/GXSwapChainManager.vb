Namespace calneRel.GXAPI

''' <summary>
''' The owner a swap chain is made by; each chain keeps it as m_Manager.
''' </summary>
Public MustInherit Class GXSwapChainManager
    Inherits GXBase
End Class

End Namespace
