' Plays a named Windows sound alias through winmm's PlaySoundW, only when the NotificationSounds
' setting is on, and traces any exception instead of throwing.
Imports System.Runtime.InteropServices

Namespace calneRel
Public Class SystemSoundPlayer
	'https://msdn.microsoft.com/en-gb/library/gg153931%28v=vs.85%29.aspx#SND_SENTRY
	Public Const NOTIFICATION_SMS As String = "Notification.SMS"
	Private Const SND_ALIAS As UInt32 = &H10000
	Private Const SND_NODEFAULT As UInt32 = &H2

	<DllImport("winmm.dll", EntryPoint:="PlaySoundW", SetLastError:=True)>
	Private Shared Function PlaySoundW(<MarshalAs(UnmanagedType.LPWStr)> soundName As String, hmod As IntPtr, soundFlags As UInt32) As Integer
	End Function

	Public Shared Sub Play(name As String)
		Try
			If My.Settings.NotificationSounds Then
				If AppState.ProgramSound IsNot Nothing Then AppState.ProgramSound.RestartDotTimer()
				' SND_NODEFAULT keeps Windows silent if the alias is unknown, and the return value
				' is ignored.
				PlaySoundW(name, IntPtr.Zero, SND_ALIAS Or SND_NODEFAULT)
			End If
		Catch ex As Exception
			Trace.WriteLine("SystemSoundPlayer", ex.ToString)
		End Try
	End Sub
End Class
End Namespace
