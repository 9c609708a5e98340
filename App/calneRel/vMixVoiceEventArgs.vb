' Carries a recognized phrase and its confidence value to event handlers.
Namespace calneRel
Public Class vMixVoiceEventArgs
    Inherits System.EventArgs

    Public Phrase As String
    Public Confidence As Single
End Class
End Namespace
