Imports System.Runtime.InteropServices

''' <summary>
''' Memory copies between unmanaged buffers.
''' </summary>
Friend NotInheritable Class NativeMethods

    ''' <summary>
    ''' Copies through a managed array of length bytes, so the source and destination ranges may
    ''' overlap.
    ''' </summary>
    Public Shared Sub RtlMoveMemory(ByVal destination As IntPtr, ByVal source As IntPtr, ByVal length As UInteger)
        If length = 0 Then Return
        ' A bound of length - 1 gives exactly length bytes; a length above Integer.MaxValue
        ' overflows CInt.
        Dim data(CInt(length) - 1) As Byte
        Marshal.Copy(source, data, 0, data.Length)
        Marshal.Copy(data, 0, destination, data.Length)
    End Sub

End Class
