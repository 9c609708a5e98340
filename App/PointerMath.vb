''' <summary>
''' Pointer size checks.
''' </summary>
Friend NotInheritable Class PointerMath

    Public Shared Function Is64Bit() As Boolean
        Return IntPtr.Size = 8
    End Function

End Class
