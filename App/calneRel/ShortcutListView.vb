Namespace calneRel
''' <summary>
''' List of the settings window's shortcuts.
''' </summary>
Public Class ShortcutListView
    Inherits ListView

End Class
End Namespace
