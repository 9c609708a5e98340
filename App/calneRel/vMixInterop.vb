Imports System.Runtime.InteropServices

Namespace calneRel
''' <summary>
''' Native library loading, for D3D9Bypass's private copy of the system D3D9 library.
''' </summary>
Friend NotInheritable Class vMixInterop

    <DllImport("kernel32.dll", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Friend Shared Function LoadLibrary(ByVal fileName As String) As IntPtr
    End Function

    <DllImport("kernel32.dll", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)>
    Friend Shared Function GetProcAddress(ByVal [module] As IntPtr, ByVal procName As String) As IntPtr
    End Function

End Class
End Namespace
