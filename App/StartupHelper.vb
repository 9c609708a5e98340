''' <summary>
''' Told when the shortcuts are loaded or changed, for the parts that listen for shortcut keys.
''' </summary>
Friend NotInheritable Class StartupHelper

    Friend Shared Event ShortcutsChanged As EventHandler

    Friend Shared Sub RaiseShortcutsChanged()
        RaiseEvent ShortcutsChanged(Nothing, EventArgs.Empty)
    End Sub

End Class
