''' <summary>
''' Priority levels whose values rise from Low at 0 to High at 2.
''' </summary>
Friend Enum ProcessPriority As Integer
    High = 2
    Normal = 1
    Low = 0
End Enum
