''' <summary>
''' Computes checksums over the intermediate-language bytes of the methods of one type, found by
''' reflection in the loaded assemblies, and pairs each with a padded "License Expired" text. Nine
''' classes repeat the same routine: each scans every loaded assembly, then its types, then each
''' type's declared instance methods, and folds every byte into a running Long. Each class uses its
''' own base constants, its own weight step and its own message padding. The license object's
''' edition shifts the base before scanning, so the result depends on both the license state and the
''' inspected code. Nothing is shared between classes or calls.
''' </summary>
Friend Class IntegrityCheck1
    ''' <summary>
    ''' The result is k + s + D, where s is a position-weighted byte sum. Any exception anywhere in
    ''' the scan makes the function return 0 instead.
    ''' </summary>
    Friend Shared Function ComputeIntegrityChecksum() As Long
        Try
            Dim D As Long = 1960974132
            Dim k As Long = -2292335218
            Dim s As Long = 0
            ' f is typed Object, so the Edition() call below is late bound and resolved at run
            ' time. If License is Nothing or has no such member, the call throws and the function
            ' returns 0.
            Dim f As Object = AppHost.Current.License
            ' A Nothing edition adds 555 to D. That lowers both Chr arguments below by 555, so a
            ' different two-character name is sought, and it also raises the returned sum by 555.
            If f.Edition() Is Nothing Then
                D += 555
            End If
            Dim assemblies As System.Reflection.Assembly() = AppDomain.CurrentDomain.GetAssemblies()
            For Each assembly As System.Reflection.Assembly In assemblies
                ' The target name is built at run time from D, so it depends on the edition check
                ' above. The same two-character string is compared against both assembly names and
                ' type names.
                If assembly.GetName().Name = Chr(CInt(1960974201 - D)) & Chr(CInt(1960974199 - D)) Then

                    ' Types are loaded only for an assembly whose name matched. A failure while
                    ' loading them falls into the Catch and yields 0.
                    Dim types As Type() = assembly.GetTypes()

                    For Each eventType As Type In types
                        If eventType.Name = Chr(CInt(1960974201 - D)) & Chr(CInt(1960974199 - D)) Then
                            ' DeclaredOnly drops inherited members and Instance without Static
                            ' drops Shared methods. Public plus NonPublic keeps both visibilities,
                            ' so private helpers count toward the sum.
                            Dim methods As System.Reflection.MethodInfo() = eventType.GetMethods _
                             (System.Reflection.BindingFlags.DeclaredOnly Or System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Public)
                            For Each method As System.Reflection.MethodInfo In methods
                                ' ao restarts at 0 for each method, so a method's contribution
                                ' does not depend on where it falls in the GetMethods order, which
                                ' reflection does not guarantee.
                                Dim ao As Integer = 0
                                ' GetMethodBody returns Nothing for a method with no IL body, such
                                ' as an abstract or extern one. The chained call then throws, and
                                ' the whole result drops to 0.
                                Dim methodBytes As Byte() = method.GetMethodBody.GetILAsByteArray
                                For Each b As Byte In methodBytes
                                    ao += 450
                                    ' Example with step 450, methods.Length 3 and bytes {2, 5}:
                                    ' the first pass adds 450*2+3 = 903, and the second adds
                                    ' 900*5+3 = 4503, giving 5406. A zero byte still adds
                                    ' methods.Length.
                                    s += ao * b + methods.Length
                                Next
                            Next
                        End If
                    Next
                End If
            Next
            ' When no assembly or type matches, s stays 0 and the result is just k + D. That still
            ' differs by 555 between a Nothing edition and any other edition.
            Return k + s + D
        Catch
        End Try
        ' Reached only through the empty Catch, so 0 marks a scan that failed partway, not an
        ' empty scan.
        Return 0
    End Function
    ''' <summary>
    ''' Returns a fixed text whose internal spacing is unique to this class. Trimming does not make
    ''' all nine variants equal, because the inner gaps differ.
    ''' </summary>
    Friend Shared Function GetExpiredMessage() As String
        Return "License      Expired        "
    End Function
End Class
''' <summary>
''' Repeats IntegrityCheck1's scan with different base constants for D and k and a weight step of
''' 199, so the two classes give different sums for the same code.
''' </summary>
Friend Class IntegrityCheck2
    Friend Shared Function ComputeIntegrityChecksum() As Long
        Try
            Dim D As Long = 932833410
            Dim k As Long = -1079374355
            Dim s As Long = 0
            Dim f As Object = AppHost.Current.License
            If f.Edition() Is Nothing Then
                D += 555
            End If
            Dim assemblies As System.Reflection.Assembly() = AppDomain.CurrentDomain.GetAssemblies()
            For Each assembly As System.Reflection.Assembly In assemblies
                If assembly.GetName().Name = Chr(CInt(932833479 - D)) & Chr(CInt(932833477 - D)) Then

                    Dim types As Type() = assembly.GetTypes()

                    For Each eventType As Type In types
                        If eventType.Name = Chr(CInt(932833479 - D)) & Chr(CInt(932833477 - D)) Then
                            Dim methods As System.Reflection.MethodInfo() = eventType.GetMethods _
                             (System.Reflection.BindingFlags.DeclaredOnly Or System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Public)
                            For Each method As System.Reflection.MethodInfo In methods
                                Dim ao As Integer = 0
                                Dim methodBytes As Byte() = method.GetMethodBody.GetILAsByteArray
                                For Each b As Byte In methodBytes
                                    ' Example with step 199, methods.Length 2 and bytes {1, 1}:
                                    ' the passes add 199+2 = 201 and 398+2 = 400, for 601 in all.
                                    ao += 199
                                    s += ao * b + methods.Length
                                Next
                            Next
                        End If
                    Next
                End If
            Next
            Return k + s + D
        Catch
        End Try
        Return 0
    End Function
    Friend Shared Function GetExpiredMessage() As String
        ' The spacing differs from every other class's message, so the texts can only be told
        ' apart exactly, not after collapsing whitespace.
        Return " License  Expired  "
    End Function
End Class
''' <summary>
''' Same routine as the classes above, with its own constants and a weight step of 184.
''' </summary>
Friend Class IntegrityCheck3
    Friend Shared Function ComputeIntegrityChecksum() As Long
        Try
            Dim D As Long = 809904504
            Dim k As Long = -945400340
            Dim s As Long = 0
            Dim f As Object = AppHost.Current.License
            If f.Edition() Is Nothing Then
                D += 555
            End If
            Dim assemblies As System.Reflection.Assembly() = AppDomain.CurrentDomain.GetAssemblies()
            For Each assembly As System.Reflection.Assembly In assemblies
                If assembly.GetName().Name = Chr(CInt(809904573 - D)) & Chr(CInt(809904571 - D)) Then

                    Dim types As Type() = assembly.GetTypes()

                    For Each eventType As Type In types
                        If eventType.Name = Chr(CInt(809904573 - D)) & Chr(CInt(809904571 - D)) Then
                            Dim methods As System.Reflection.MethodInfo() = eventType.GetMethods _
                             (System.Reflection.BindingFlags.DeclaredOnly Or System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Public)
                            For Each method As System.Reflection.MethodInfo In methods
                                Dim ao As Integer = 0
                                Dim methodBytes As Byte() = method.GetMethodBody.GetILAsByteArray
                                For Each b As Byte In methodBytes
                                    ' Example with one method holding a single byte 10: ao becomes
                                    ' 184, so s grows by 184*10+1 = 1841.
                                    ao += 184
                                    s += ao * b + methods.Length
                                Next
                            Next
                        End If
                    Next
                End If
            Next
            Return k + s + D
        Catch
        End Try
        Return 0
    End Function
    Friend Shared Function GetExpiredMessage() As String
        Return "      License       Expired"
    End Function
End Class
''' <summary>
''' Same routine, with its own constants and a weight step of 38.
''' </summary>
Friend Class IntegrityCheck4
    Friend Shared Function ComputeIntegrityChecksum() As Long
        Try
            Dim D As Long = 984982253
            Dim k As Long = -1012973188
            Dim s As Long = 0
            Dim f As Object = AppHost.Current.License
            If f.Edition() Is Nothing Then
                D += 555
            End If
            Dim assemblies As System.Reflection.Assembly() = AppDomain.CurrentDomain.GetAssemblies()
            For Each assembly As System.Reflection.Assembly In assemblies
                If assembly.GetName().Name = Chr(CInt(984982322 - D)) & Chr(CInt(984982320 - D)) Then

                    Dim types As Type() = assembly.GetTypes()

                    For Each eventType As Type In types
                        If eventType.Name = Chr(CInt(984982322 - D)) & Chr(CInt(984982320 - D)) Then
                            Dim methods As System.Reflection.MethodInfo() = eventType.GetMethods _
                             (System.Reflection.BindingFlags.DeclaredOnly Or System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Public)
                            For Each method As System.Reflection.MethodInfo In methods
                                Dim ao As Integer = 0
                                Dim methodBytes As Byte() = method.GetMethodBody.GetILAsByteArray
                                For Each b As Byte In methodBytes
                                    ' Example with step 38, one method and bytes {3, 4}: the
                                    ' passes add 38*3+1 = 115 and 76*4+1 = 305, so s grows by 420.
                                    ao += 38
                                    s += ao * b + methods.Length
                                Next
                            Next
                        End If
                    Next
                End If
            Next
            Return k + s + D
        Catch
        End Try
        ' Returned only after an exception, as in the other classes.
        Return 0
    End Function
    Friend Shared Function GetExpiredMessage() As String
        Return "   License        Expired   "
    End Function
End Class
''' <summary>
''' Same routine, with its own constants and a weight step of 382.
''' </summary>
Friend Class IntegrityCheck5
    Friend Shared Function ComputeIntegrityChecksum() As Long
        Try
            Dim D As Long = 88001676
            Dim k As Long = -369291323
            Dim s As Long = 0
            Dim f As Object = AppHost.Current.License
            If f.Edition() Is Nothing Then
                D += 555
            End If
            Dim assemblies As System.Reflection.Assembly() = AppDomain.CurrentDomain.GetAssemblies()
            For Each assembly As System.Reflection.Assembly In assemblies
                If assembly.GetName().Name = Chr(CInt(88001745 - D)) & Chr(CInt(88001743 - D)) Then

                    Dim types As Type() = assembly.GetTypes()

                    For Each eventType As Type In types
                        If eventType.Name = Chr(CInt(88001745 - D)) & Chr(CInt(88001743 - D)) Then
                            Dim methods As System.Reflection.MethodInfo() = eventType.GetMethods _
                             (System.Reflection.BindingFlags.DeclaredOnly Or System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Public)
                            For Each method As System.Reflection.MethodInfo In methods
                                Dim ao As Integer = 0
                                Dim methodBytes As Byte() = method.GetMethodBody.GetILAsByteArray
                                For Each b As Byte In methodBytes
                                    ao += 382
                                    ' Example with four methods and a single zero byte: the
                                    ' product is 0, but s still grows by 4, because methods.Length
                                    ' is added for every byte.
                                    s += ao * b + methods.Length
                                Next
                            Next
                        End If
                    Next
                End If
            Next
            Return k + s + D
        Catch
        End Try
        Return 0
    End Function
    Friend Shared Function GetExpiredMessage() As String
        Return " License  Expired       "
    End Function
End Class
''' <summary>
''' Same routine, with its own constants and a weight step of 468, the largest step among the nine.
''' </summary>
Friend Class IntegrityCheck6
    Friend Shared Function ComputeIntegrityChecksum() As Long
        Try
            Dim D As Long = 824154925
            Dim k As Long = -1168769424
            Dim s As Long = 0
            Dim f As Object = AppHost.Current.License
            If f.Edition() Is Nothing Then
                D += 555
            End If
            Dim assemblies As System.Reflection.Assembly() = AppDomain.CurrentDomain.GetAssemblies()
            For Each assembly As System.Reflection.Assembly In assemblies
                If assembly.GetName().Name = Chr(CInt(824154994 - D)) & Chr(CInt(824154992 - D)) Then

                    Dim types As Type() = assembly.GetTypes()

                    For Each eventType As Type In types
                        If eventType.Name = Chr(CInt(824154994 - D)) & Chr(CInt(824154992 - D)) Then
                            Dim methods As System.Reflection.MethodInfo() = eventType.GetMethods _
                             (System.Reflection.BindingFlags.DeclaredOnly Or System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Public)
                            For Each method As System.Reflection.MethodInfo In methods
                                Dim ao As Integer = 0
                                Dim methodBytes As Byte() = method.GetMethodBody.GetILAsByteArray
                                For Each b As Byte In methodBytes
                                    ao += 468
                                    ' The weight grows with byte position: the nth byte of a
                                    ' method is multiplied by 468*n, so moving a byte changes the
                                    ' sum even when the byte values stay the same.
                                    s += ao * b + methods.Length
                                Next
                            Next
                        End If
                    Next
                End If
            Next
            Return k + s + D
        Catch
        End Try
        Return 0
    End Function
    Friend Shared Function GetExpiredMessage() As String
        Return "       License   Expired  "
    End Function
End Class
''' <summary>
''' Same routine, with its own constants and a weight step of 438.
''' </summary>
Friend Class IntegrityCheck7
    Friend Shared Function ComputeIntegrityChecksum() As Long
        Try
            Dim D As Long = 117908085
            Dim k As Long = -440433318
            Dim s As Long = 0
            Dim f As Object = AppHost.Current.License
            If f.Edition() Is Nothing Then
                D += 555
            End If
            Dim assemblies As System.Reflection.Assembly() = AppDomain.CurrentDomain.GetAssemblies()
            For Each assembly As System.Reflection.Assembly In assemblies
                If assembly.GetName().Name = Chr(CInt(117908154 - D)) & Chr(CInt(117908152 - D)) Then

                    Dim types As Type() = assembly.GetTypes()

                    For Each eventType As Type In types
                        If eventType.Name = Chr(CInt(117908154 - D)) & Chr(CInt(117908152 - D)) Then
                            Dim methods As System.Reflection.MethodInfo() = eventType.GetMethods _
                             (System.Reflection.BindingFlags.DeclaredOnly Or System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Public)
                            For Each method As System.Reflection.MethodInfo In methods
                                Dim ao As Integer = 0
                                Dim methodBytes As Byte() = method.GetMethodBody.GetILAsByteArray
                                For Each b As Byte In methodBytes
                                    ao += 438
                                    ' Because ao grows with each byte, two methods with the same
                                    ' bytes in a different order give different sums.
                                    s += ao * b + methods.Length
                                Next
                            Next
                        End If
                    Next
                End If
            Next
            Return k + s + D
        Catch
        End Try
        Return 0
    End Function
    Friend Shared Function GetExpiredMessage() As String
        ' This variant has no space between the two words, unlike the other messages.
        Return "       LicenseExpired    "
    End Function
End Class
''' <summary>
''' Same routine, with its own constants and a weight step of 24, the smallest step among the nine.
''' </summary>
Friend Class IntegrityCheck8
    Friend Shared Function ComputeIntegrityChecksum() As Long
        Try
            Dim D As Long = 485588065
            Dim k As Long = -503270858
            Dim s As Long = 0
            Dim f As Object = AppHost.Current.License
            If f.Edition() Is Nothing Then
                D += 555
            End If
            Dim assemblies As System.Reflection.Assembly() = AppDomain.CurrentDomain.GetAssemblies()
            For Each assembly As System.Reflection.Assembly In assemblies
                If assembly.GetName().Name = Chr(CInt(485588134 - D)) & Chr(CInt(485588132 - D)) Then

                    Dim types As Type() = assembly.GetTypes()

                    For Each eventType As Type In types
                        If eventType.Name = Chr(CInt(485588134 - D)) & Chr(CInt(485588132 - D)) Then
                            Dim methods As System.Reflection.MethodInfo() = eventType.GetMethods _
                             (System.Reflection.BindingFlags.DeclaredOnly Or System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Public)
                            For Each method As System.Reflection.MethodInfo In methods
                                Dim ao As Integer = 0
                                Dim methodBytes As Byte() = method.GetMethodBody.GetILAsByteArray
                                For Each b As Byte In methodBytes
                                    ao += 24
                                    ' Example with step 24, five methods and a single byte 100: s
                                    ' grows by 24*100+5 = 2405.
                                    s += ao * b + methods.Length
                                Next
                            Next
                        End If
                    Next
                End If
            Next
            Return k + s + D
        Catch
        End Try
        Return 0
    End Function
    Friend Shared Function GetExpiredMessage() As String
        Return "    License     Expired"
    End Function
End Class
''' <summary>
''' Last variant of the routine, with its own constants and a weight step of 119.
''' </summary>
Friend Class IntegrityCheck9
    Friend Shared Function ComputeIntegrityChecksum() As Long
        Try
            Dim D As Long = 1520037602
            Dim k As Long = -1607671855
            Dim s As Long = 0
            Dim f As Object = AppHost.Current.License
            If f.Edition() Is Nothing Then
                D += 555
            End If
            Dim assemblies As System.Reflection.Assembly() = AppDomain.CurrentDomain.GetAssemblies()
            For Each assembly As System.Reflection.Assembly In assemblies
                If assembly.GetName().Name = Chr(CInt(1520037671 - D)) & Chr(CInt(1520037669 - D)) Then

                    Dim types As Type() = assembly.GetTypes()

                    For Each eventType As Type In types
                        If eventType.Name = Chr(CInt(1520037671 - D)) & Chr(CInt(1520037669 - D)) Then
                            Dim methods As System.Reflection.MethodInfo() = eventType.GetMethods _
                             (System.Reflection.BindingFlags.DeclaredOnly Or System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Public)
                            For Each method As System.Reflection.MethodInfo In methods
                                Dim ao As Integer = 0
                                Dim methodBytes As Byte() = method.GetMethodBody.GetILAsByteArray
                                For Each b As Byte In methodBytes
                                    ao += 119
                                    ' Example with step 119, one method and bytes {2, 0}: the
                                    ' passes add 238+1 = 239 and 0+1 = 1, so s grows by 240.
                                    s += ao * b + methods.Length
                                Next
                            Next
                        End If
                    Next
                End If
            Next
            Return k + s + D
        Catch
        End Try
        ' As in every class, the empty Catch leaves 0 as the only sign that the scan failed.
        Return 0
    End Function
    Friend Shared Function GetExpiredMessage() As String
        Return "        License Expired       "
    End Function
End Class
