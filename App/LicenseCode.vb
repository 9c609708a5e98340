''' <summary>
''' Computes a numeric code from the IL bytes of the instance methods of one type in one loaded
''' assembly, with the assembly and the type matched by a name built from the seed, and also
''' supplies a fixed expired-license message.
''' </summary>
Friend Class LicenseCode
    Friend Shared Function ComputeLicenseCode() As Long
        Try
            Dim seed As Long = 1652495685
            Dim offset As Long = -1908750384
            Dim total As Long = 0


            ' A missing edition shifts the seed by 555, which changes both the name being matched
            ' and the final sum.
            If AppHost.Current.License.Edition Is Nothing Then
                seed = seed + 555
            End If

            For Each asm As Reflection.Assembly In System.AppDomain.CurrentDomain.GetAssemblies()
                If asm.GetName.Name = Chr(1652495754 - seed) & Chr(1652495752 - seed) Then
                    For Each typ As Type In asm.GetTypes()
                        If typ.Name = Chr(1652495754 - seed) & Chr(1652495752 - seed) Then
                            Dim methods As Reflection.MethodInfo() = typ.GetMethods(Reflection.BindingFlags.DeclaredOnly Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic)
                            For Each method As Reflection.MethodInfo In methods
                                Dim counter As Integer = 0

                                ' Each byte's weight rises by 348 per byte within a method, and
                                ' the method count is added for every byte; a second byte of 5
                                ' with 3 methods adds 696*5+3 = 3483.
                                For Each ilByte As Byte In method.GetMethodBody.GetILAsByteArray()
                                    counter += 348
                                    total += counter * ilByte + methods.Length
                                Next
                            Next
                        End If
                    Next
                End If
            Next

            Return offset + total + seed
        Catch
            ' Any exception, such as a method with no body, gives 0 rather than a partial sum.
            Return 0
        End Try
    End Function
    Friend Shared Function GetExpiredMessage() As String
        Return "       License     Expired        "
    End Function
End Class
