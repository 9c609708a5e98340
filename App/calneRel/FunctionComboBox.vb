Namespace calneRel
''' <summary>
''' Drop-down of the shortcut functions a trigger runs.
''' </summary>
Public Class FunctionComboBox
    Inherits ComboBox

End Class
End Namespace
