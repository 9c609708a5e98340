Namespace calneRel
''' <summary>
''' List view of the input settings' triggers.
''' </summary>
Public Class MetroListView
    Inherits ExtendedListView

End Class
End Namespace
