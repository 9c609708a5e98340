Namespace calneRel
''' <summary>
''' Panel that edits the object set in EditorObject.
''' </summary>
Public Class EditorControl
    Inherits Panel

    Public Property EditorObject As Object

End Class
End Namespace
