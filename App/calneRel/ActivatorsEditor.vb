Namespace calneRel
''' <summary>
''' Editor of the settings window's activators.
''' </summary>
Public Class ActivatorsEditor
    Inherits UserControl

End Class
End Namespace
