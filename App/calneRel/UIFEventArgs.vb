' Event data carrying a focus command and the speed to apply it at, both set by the constructor.
Imports System.Math
Imports System.Drawing.Drawing2D
Imports PTZProvider

Namespace calneRel
Public Class UIFEventArgs
    Inherits EventArgs
    Public Command As PTZProvider.FocusCommand
    Public FocusSpeed As Single
    Public Sub New(cmd As FocusCommand, s As Single)
        Command = cmd
        FocusSpeed = s
    End Sub
End Class

End Namespace
