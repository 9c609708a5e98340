' Computes a checksum over the IL bytes of the instance methods declared on one type inside one
' loaded assembly, and supplies a fixed expiry text. The result is baseValue plus the byte sum
' plus offset, or 0 when anything in the scan throws.
Imports System.Reflection

Friend Class LicenseCheck

    Friend Shared Function ComputeIlChecksum() As Long
        Try
            Dim offset As Long = 31257345
            Dim baseValue As Long = -37159006
            Dim sum As Long = 0
            Dim license As Object = AppHost.Current.License
            ' A null Edition raises offset by 555, which changes the result and lowers both
            ' character codes built from offset below.
            If license.Edition Is Nothing Then offset += 555
            For Each asm As Assembly In AppDomain.CurrentDomain.GetAssemblies()
                If asm.GetName().Name = Chr(CInt(31257414L - offset)) & Chr(CInt(31257412L - offset)) Then
                    For Each type As Type In asm.GetTypes()
                        If type.Name = Chr(CInt(31257414L - offset)) & Chr(CInt(31257412L - offset)) Then
                            Dim methods As MethodInfo() = type.GetMethods(BindingFlags.DeclaredOnly Or BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
                            For Each method As MethodInfo In methods
                                Dim weight As Integer = 0
                                Dim il As Byte() = method.GetMethodBody().GetILAsByteArray()
                                ' Byte n counts 8n times its value plus the method count; bytes
                                ' 2,3 with 4 methods add 36+76=112.
                                For Each b As Byte In il
                                    weight += 8
                                    sum += weight * b + methods.Length
                                Next
                            Next
                        End If
                    Next
                End If
            Next
            Return baseValue + sum + offset
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Friend Shared Function GetLicenseExpiredText() As String
        Return " LicenseExpired        "
    End Function

End Class
