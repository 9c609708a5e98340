Namespace calneRel
''' <summary>
''' The open document: the playlists saved with it and the one loaded.
''' </summary>
Public Module CurrentDocument

    Public CurrentDoc As New PlayListCollection

End Module
End Namespace
