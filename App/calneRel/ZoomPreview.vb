Namespace calneRel
''' <summary>
''' Zoom preview area of the input settings (Position page).
''' </summary>
Public Class ZoomPreview
    Inherits Control

End Class
End Namespace
