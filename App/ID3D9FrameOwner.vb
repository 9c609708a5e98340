''' <summary>
''' Owner of decoded surfaces handed out as vMixD3D9Frame: it gets each one back once it has been
''' shown.
''' </summary>
Friend Interface ID3D9FrameOwner
    Sub ReleaseFrame(ByVal frame As vMixD3D9Frame)
End Interface
