''' <summary>
''' Combinable bit flags; None is zero and the others are distinct bits.
''' </summary>
<Flags()>
Friend Enum BufferFlags As Integer
    DataDiscontinuity = 1
    None = 0
    Silent = 2
    TimestampError = 4
End Enum
