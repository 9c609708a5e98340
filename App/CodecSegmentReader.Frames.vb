' The rest of CodecSegmentReader: the frames it decodes into.
Partial Class CodecSegmentReader

    ''' <summary>
    ''' A UYVY frame of the size in unmanaged memory, freed in DisposeInternal (or by the channel
    ''' for its composite frame).
    ''' </summary>
    Public Function NewFrame(ByVal size As Size) As FrameInfo
        Return CodecHelpers.NewFrame(size)
    End Function

End Class
