' The replay part of AppState.Controller (ExternalController): the jog, shuttle and wheel input of a
' replay controller, passed on as ControlReceived (a device raises it through Receive).
Partial Friend Class ExternalController

    Public Delegate Sub ControlHandler(ByVal sender As Object, ByVal e As ExternalControlEventArgs)

    Public Event ControlReceived As ControlHandler

    Public Sub Receive(ByVal device As ExternalControlDevice, ByVal e As ExternalControlEventArgs)
        RaiseEvent ControlReceived(device, e)
    End Sub

End Class

''' <summary>
''' One input of a controller: its kind (jog, shuttle, wheel, key), value, and Handled once acted on.
''' </summary>
Friend Class ExternalControlEventArgs
    Inherits EventArgs

    Public ReadOnly ControlType As calneRel.ExternalControlType
    Public ReadOnly Value As Integer
    Public Handled As Boolean

    Public Sub New(ByVal controlType As calneRel.ExternalControlType, ByVal value As Integer)
        Me.ControlType = controlType
        Me.Value = value
    End Sub
End Class

''' <summary>
''' A replay controller device and the keys held on it.
''' </summary>
Friend Class ExternalControlDevice
    Public ControlKeys As Integer
End Class
