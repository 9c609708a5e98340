Namespace calneRel
''' <summary>
''' Settings store the settings window reads and writes; it has no members of its own.
''' </summary>
Public Class ConfigStore

End Class
End Namespace
