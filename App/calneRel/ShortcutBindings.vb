Namespace calneRel
''' <summary>
''' Shortcut bindings shown by the settings window; it has no members of its own.
''' </summary>
Public Class ShortcutBindings

End Class
End Namespace
