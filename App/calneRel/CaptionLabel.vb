Namespace calneRel
''' <summary>
''' Caption text over a panel.
''' </summary>
Public Class CaptionLabel
    Inherits Label

End Class
End Namespace
