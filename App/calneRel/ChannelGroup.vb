Namespace calneRel
''' <summary>
''' Audio channel group held by the audio settings; it has no members of its own.
''' </summary>
Public Class ChannelGroup

End Class
End Namespace
