''' <summary>
''' How SRTSendReceive reaches its peer: dials out, accepts, or meets it.
''' </summary>
Public Enum SRTConnectionType
    Caller
    Listener
    Rendezvous
End Enum
