Namespace calneRel
''' <summary>
''' One output row of the settings window.
''' </summary>
Public Class UIOutputSetting
    Inherits UserControl

End Class
End Namespace
