Namespace calneRel
''' <summary>
''' Audio channel matrix of the audio settings.
''' </summary>
Public Class UIMatrix
    Inherits Control

End Class
End Namespace
