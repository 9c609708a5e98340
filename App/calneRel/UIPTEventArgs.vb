' Carries one pan/tilt command and its pan and tilt speeds as event data for handlers.
Namespace calneRel
Public Class UIPTEventArgs
    Inherits EventArgs
    Public Command As PTZProvider.PanTiltCommand
    Public PanSpeed As Single
    Public TiltSpeed As Single

    ''' <summary>
    ''' Copies the arguments into the public fields without checking the speed values.
    ''' </summary>
    Public Sub New(ByVal cmd As PTZProvider.PanTiltCommand, ByVal ps As Single, ByVal ts As Single)
        Command = cmd
        PanSpeed = ps
        TiltSpeed = ts
    End Sub
End Class
End Namespace
