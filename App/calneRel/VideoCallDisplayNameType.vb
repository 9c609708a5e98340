Namespace calneRel
Public Enum VideoCallDisplayNameType
    ''' <summary>
    ''' Being zero, this is the default value of any unassigned variable of this enum.
    ''' </summary>
    NameAndKey = 0
    NameAndTitle = 10
    Name = 20
End Enum
End Namespace
