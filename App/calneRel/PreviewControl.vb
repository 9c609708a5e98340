Namespace calneRel
''' <summary>
''' Preview of the input being edited.
''' </summary>
Public Class PreviewControl
    Inherits Control

End Class
End Namespace
