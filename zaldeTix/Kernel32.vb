Imports System.Runtime.InteropServices

''' <summary>
''' Memory copy: RtlMoveMemory on Windows, the C library's memmove elsewhere.
''' </summary>
Friend Class Kernel32
    <DllImport("kernel32.dll", EntryPoint:="RtlMoveMemory")>
    Private Shared Sub RtlMoveMemory(dst As IntPtr, src As IntPtr, len As UIntPtr)
    End Sub

    <DllImport("libc", EntryPoint:="memmove")>
    Private Shared Function memmove(dst As IntPtr, src As IntPtr, len As UIntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' Win32NT calls RtlMoveMemory and any other platform calls memmove; both allow overlapping
    ''' ranges. DllImport binds on first call, so the other library is never loaded. len is widened
    ''' to UIntPtr.
    ''' </summary>
    Public Shared Sub CopyMemory(dst As IntPtr, src As IntPtr, len As UInteger)
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then
            RtlMoveMemory(dst, src, New UIntPtr(len))
        Else
            memmove(dst, src, New UIntPtr(len))
        End If
    End Sub
End Class
