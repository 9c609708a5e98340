' Lists network stream kinds. The RTSP pair sits at 0 and 5, and the three SRT modes are grouped
' at 200 to 202.
Namespace calneRel
Public Enum StreamType
    RTSPUDP = 0
    RTSPTCP = 5
    TSUDP = 10
    TSTCP = 20
    TSTCPPULL = 30
    VLC = 100
    SRTCaller = 200
    SRTListener = 201
    SRTRendezvous = 202
End Enum
End Namespace
