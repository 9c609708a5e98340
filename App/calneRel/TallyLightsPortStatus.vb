' Tracks a tally-light port's status, numbered 0 to 5 in declared order. The brackets only escape
' the names, so the members are still called Closed and Disabled.
Namespace calneRel
Public Enum TallyLightsPortStatus
    Connecting = 0
    Connected = 1
    ConnectError = 2
    WriteError = 3
    [Closed] = 4
    [Disabled] = 5
End Enum
End Namespace
