Namespace calneRel
''' <summary>
''' Number box of the settings window.
''' </summary>
Public Class ValueSpinner
    Inherits NumericUpDown

End Class
End Namespace
