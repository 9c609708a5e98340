''' <summary>
''' Told when the shortcuts are loaded or changed, for the controllers (MIDI, joystick, surface)
''' whose mappings follow them.
''' </summary>
Friend NotInheritable Class ResetHelper

    Friend Shared Event ControllersChanged As EventHandler

    Friend Shared Sub RaiseControllersChanged()
        RaiseEvent ControllersChanged(Nothing, EventArgs.Empty)
    End Sub

End Class
