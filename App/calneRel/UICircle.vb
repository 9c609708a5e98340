Namespace calneRel
''' <summary>
''' Round indicator of the audio settings.
''' </summary>
Public Class UICircle
    Inherits Control

End Class
End Namespace
