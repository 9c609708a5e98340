' Declares a render call plus events for readiness, texture replacement and completion.
Namespace calneRel
    Public Interface IAllocator
        Event ReadyToPresent(ByRef aspectRatio As Drawing.Size)
        Event TextureHasChanged(texture As vMixTexture, offscreenFormat As SlimDX.Direct3D9.Format)
        Event Completed()

        Sub Render()
    End Interface
End Namespace
