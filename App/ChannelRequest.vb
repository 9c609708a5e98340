''' <summary>
''' One start of a stream: the channel chosen, and the RTMP address and stream key that the
''' provider's Start fills in.
''' </summary>
Friend Class ChannelRequest
    Public Channel As String
    Public RtmpAddress As String
    Public StreamKey As String
End Class
