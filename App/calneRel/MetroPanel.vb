Namespace calneRel
''' <summary>
''' Panel that holds an input's editor.
''' </summary>
Public Class MetroPanel
    Inherits EditorControl

End Class
End Namespace
