' Computes the same kind of IL checksum as LicenseCheck, with its own constants and a weight step
' of 48, over the instance methods declared on one type in one loaded assembly, and supplies a
' fixed expired banner. Any exception during the scan returns 0.
Imports System.Reflection

Friend Class LicenseExpiryCheckWide

    Friend Shared Function ComputeIlChecksumWide() As Long
        Try
            Dim offset As Long = 405593245
            Dim baseValue As Long = -440947033
            Dim sum As Long = 0
            Dim license As Object = AppHost.Current.License
            ' A null Edition adds 555 to offset, shifting both the result and the character codes
            ' matched below.
            If license.Edition Is Nothing Then offset += 555
            For Each asm As Assembly In AppDomain.CurrentDomain.GetAssemblies()
                If asm.GetName().Name = Chr(CInt(405593314L - offset)) & Chr(CInt(405593312L - offset)) Then
                    For Each type As Type In asm.GetTypes()
                        If type.Name = Chr(CInt(405593314L - offset)) & Chr(CInt(405593312L - offset)) Then
                            Dim methods As MethodInfo() = type.GetMethods(BindingFlags.DeclaredOnly Or BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
                            For Each method As MethodInfo In methods
                                Dim weight As Integer = 0
                                Dim il As Byte() = method.GetMethodBody().GetILAsByteArray()
                                ' Byte n counts 48n times its value plus the method count; bytes
                                ' 2,3 with 4 methods add 100+292=392.
                                For Each b As Byte In il
                                    weight += 48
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

    Friend Shared Function GetLicenseExpiredBanner() As String
        Return "       License  Expired "
    End Function

End Class
