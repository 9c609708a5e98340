''' <summary>
''' An object only locked on (SyncLock), so the lock of a part has its own type and name.
''' </summary>
Friend NotInheritable Class LockObject
End Class
