''' <summary>
''' Defines shared result codes, a three-level priority scale, a build signature constant,
''' capability, lifecycle and reset interfaces, and parameterless callback and factory delegates.
''' </summary>
Friend Enum ResultCode
    Ok = 0
    Connecting = 11
    Connected = 12
    Streaming = 13
    Paused = 14
    Stopped = 15
    Warning = 22
    ''' <summary>
    ''' The brackets let the reserved word Error serve as a member name, as with Stop below.
    ''' </summary>
    [Error] = 24
    Timeout = 26
    Retry = 28
    Cancelled = 30
    Disconnected = 52
    Faulted = 56
    Closed = 60
    Disposed = 61
End Enum

Friend Enum BuildInfo
    Signature = 161022041
End Enum

Friend Enum Priority
    Low = 0
    Medium = 1
    High = 2
End Enum

Friend Interface ICapability
    Function IsSupported() As Boolean
    Sub Process(item As InputFilter)
End Interface

Friend Interface ILifecycle
    Sub Start()
    Sub [Stop]()
End Interface

Friend Interface IResettable
    Sub Reset()
End Interface

Friend Delegate Sub NotifyCallback()

Friend Delegate Function ResultFactory(Of T)() As T
