Imports System.Reflection

Friend Class LicenseKeyVerifier

    ''' <summary>
    ''' Sums the IL of one type's declared instance methods into a Long, so an edited method body
    ''' changes the result.
    ''' </summary>
    Friend Shared Function ComputeIlChecksum() As Long
        Dim offset As Long, seed As Long, total As Long
        Dim host As Object
        Dim weight As Integer

        Try
            offset = 912169563
            seed = -1178732695
            total = 0
            host = AppHost.Current.License
            ' host is an Object, so Edition is resolved late-bound at run time. When it is
            ' Nothing, offset grows by 555, which shifts both the characters matched below and the
            ' returned value.
            If host.Edition Is Nothing Then offset = offset + 555

            For Each loadedAssembly As Assembly In AppDomain.CurrentDomain.GetAssemblies()
                ' The assembly name and the type name are tested against the same two characters,
                ' so only a type named like its assembly is summed.
                If loadedAssembly.GetName().Name = Chr(CInt(912169632 - offset)) & Chr(CInt(912169630 - offset)) Then
                    For Each checkedType As Type In loadedAssembly.GetTypes()
                        If checkedType.Name = Chr(CInt(912169632 - offset)) & Chr(CInt(912169630 - offset)) Then
                            ' Only instance methods declared on this type count. Shared methods,
                            ' inherited methods and constructors are not returned, so editing them
                            ' leaves the checksum unchanged.
                            Dim methods As MethodInfo() = checkedType.GetMethods(BindingFlags.DeclaredOnly Or BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
                            ' methods.Length is added once per IL byte, so adding or removing a
                            ' method shifts every term, not just one.
                            For Each method As MethodInfo In methods
                                weight = 0
                                ' GetMethodBody returns Nothing for a method without a body, such
                                ' as an abstract or extern one. The call then throws here, and the
                                ' whole checksum becomes 0.
                                For Each ilByte As Byte In method.GetMethodBody().GetILAsByteArray()
                                    ' weight restarts at 0 for every method, so each method's
                                    ' first byte always carries the smallest weight. Example:
                                    ' bytes 2 and 42 with three methods add (362*2+3) + (724*42+3)
                                    ' = 727 + 30411 = 31138.
                                    weight = weight + 362
                                    ' weight * ilByte + methods.Length is worked out as an Integer
                                    ' and only widens to Long when added to total. With a step of
                                    ' 362, it passes Integer.MaxValue once a method exceeds about
                                    ' 23,000 IL bytes. Under default overflow checks the exception
                                    ' is caught and the result is 0.
                                    total = total + (weight * ilByte + methods.Length)
                                Next
                            Next
                        End If
                    Next
                End If
            Next

            ' If no matching type is found, total stays 0 and the result is seed + offset =
            ' -266563132, or -266562577 when Edition is Nothing.
            Return seed + total + offset
        Catch ex As Exception
            ' Every failure returns 0 instead of raising, including a type that fails to load in
            ' GetTypes.
            Return 0
        End Try
    End Function

    Friend Shared Function GetLicenseStatusText() As String
        ' The inner and outer spaces are part of the returned text, and each class pads it
        ' differently. Trimming or normalizing it changes what is returned.
        Return " License   Expired   "
    End Function

End Class

Friend Class TrialStateChecker

    ''' <summary>
    ''' Same computation as LicenseKeyVerifier.ComputeIlChecksum, differing only in offset, seed and
    ''' a per-byte step of 91. The same IL therefore gives a different result here.
    ''' </summary>
    Friend Shared Function ComputeIlChecksum() As Long
        Dim offset As Long, seed As Long, total As Long
        Dim host As Object
        Dim weight As Integer

        Try
            offset = 485577120
            seed = -552593647
            total = 0
            host = AppHost.Current.License
            If host.Edition Is Nothing Then offset = offset + 555

            For Each loadedAssembly As Assembly In AppDomain.CurrentDomain.GetAssemblies()
                If loadedAssembly.GetName().Name = Chr(CInt(485577189 - offset)) & Chr(CInt(485577187 - offset)) Then
                    For Each checkedType As Type In loadedAssembly.GetTypes()
                        If checkedType.Name = Chr(CInt(485577189 - offset)) & Chr(CInt(485577187 - offset)) Then
                            Dim methods As MethodInfo() = checkedType.GetMethods(BindingFlags.DeclaredOnly Or BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
                            For Each method As MethodInfo In methods
                                weight = 0
                                For Each ilByte As Byte In method.GetMethodBody().GetILAsByteArray()
                                    weight = weight + 91
                                    ' With a step of 91, the Integer product stays in range for
                                    ' methods up to about 92,000 IL bytes.
                                    total = total + (weight * ilByte + methods.Length)
                                Next
                            Next
                        End If
                    Next
                End If
            Next

            Return seed + total + offset
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Friend Shared Function GetLicenseStatusText() As String
        Return "   License       Expired   "
    End Function

End Class

Friend Class ExpiryGuard

    ''' <summary>
    ''' Same computation, with its own offset and seed and a step of 369.
    ''' </summary>
    Friend Shared Function ComputeIlChecksum() As Long
        Dim offset As Long, seed As Long, total As Long
        Dim host As Object
        Dim weight As Integer

        Try
            offset = 419632462
            seed = -691350700
            total = 0
            host = AppHost.Current.License
            If host.Edition Is Nothing Then offset = offset + 555

            For Each loadedAssembly As Assembly In AppDomain.CurrentDomain.GetAssemblies()
                If loadedAssembly.GetName().Name = Chr(CInt(419632531 - offset)) & Chr(CInt(419632529 - offset)) Then
                    For Each checkedType As Type In loadedAssembly.GetTypes()
                        If checkedType.Name = Chr(CInt(419632531 - offset)) & Chr(CInt(419632529 - offset)) Then
                            Dim methods As MethodInfo() = checkedType.GetMethods(BindingFlags.DeclaredOnly Or BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
                            For Each method As MethodInfo In methods
                                weight = 0
                                For Each ilByte As Byte In method.GetMethodBody().GetILAsByteArray()
                                    weight = weight + 369
                                    total = total + (weight * ilByte + methods.Length)
                                Next
                            Next
                        End If
                    Next
                End If
            Next

            Return seed + total + offset
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Friend Shared Function GetLicenseStatusText() As String
        Return "       License      Expired      "
    End Function

End Class

Friend Class LicenseGate

    ''' <summary>
    ''' Same computation, with a step of 435, the largest here. The Integer product overflows past
    ''' about 19,000 IL bytes in one method, and the result is then 0.
    ''' </summary>
    Friend Shared Function ComputeIlChecksum() As Long
        Dim offset As Long, seed As Long, total As Long
        Dim host As Object
        Dim weight As Integer

        Try
            offset = 411788622
            seed = -732104546
            total = 0
            host = AppHost.Current.License
            If host.Edition Is Nothing Then offset = offset + 555

            For Each loadedAssembly As Assembly In AppDomain.CurrentDomain.GetAssemblies()
                If loadedAssembly.GetName().Name = Chr(CInt(411788691 - offset)) & Chr(CInt(411788689 - offset)) Then
                    For Each checkedType As Type In loadedAssembly.GetTypes()
                        If checkedType.Name = Chr(CInt(411788691 - offset)) & Chr(CInt(411788689 - offset)) Then
                            Dim methods As MethodInfo() = checkedType.GetMethods(BindingFlags.DeclaredOnly Or BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
                            For Each method As MethodInfo In methods
                                weight = 0
                                For Each ilByte As Byte In method.GetMethodBody().GetILAsByteArray()
                                    weight = weight + 435
                                    total = total + (weight * ilByte + methods.Length)
                                Next
                            Next
                        End If
                    Next
                End If
            Next

            Return seed + total + offset
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Friend Shared Function GetLicenseStatusText() As String
        Return " License Expired   "
    End Function

End Class

Friend Class ActivationProbe

    ''' <summary>
    ''' Same computation, with its own offset and seed and a step of 211.
    ''' </summary>
    Friend Shared Function ComputeIlChecksum() As Long
        Dim offset As Long, seed As Long, total As Long
        Dim host As Object
        Dim weight As Integer

        Try
            offset = 1044084820
            seed = -1199461552
            total = 0
            host = AppHost.Current.License
            If host.Edition Is Nothing Then offset = offset + 555

            For Each loadedAssembly As Assembly In AppDomain.CurrentDomain.GetAssemblies()
                If loadedAssembly.GetName().Name = Chr(CInt(1044084889 - offset)) & Chr(CInt(1044084887 - offset)) Then
                    For Each checkedType As Type In loadedAssembly.GetTypes()
                        If checkedType.Name = Chr(CInt(1044084889 - offset)) & Chr(CInt(1044084887 - offset)) Then
                            Dim methods As MethodInfo() = checkedType.GetMethods(BindingFlags.DeclaredOnly Or BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
                            For Each method As MethodInfo In methods
                                weight = 0
                                For Each ilByte As Byte In method.GetMethodBody().GetILAsByteArray()
                                    weight = weight + 211
                                    total = total + (weight * ilByte + methods.Length)
                                Next
                            Next
                        End If
                    Next
                End If
            Next

            Return seed + total + offset
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Friend Shared Function GetLicenseStatusText() As String
        Return "        License        Expired     "
    End Function

End Class

Friend Class ProductKeyValidator

    ''' <summary>
    ''' Same computation, with its own offset and seed and a step of 189.
    ''' </summary>
    Friend Shared Function ComputeIlChecksum() As Long
        Dim offset As Long, seed As Long, total As Long
        Dim host As Object
        Dim weight As Integer

        Try
            offset = 1265250580
            seed = -1404428779
            total = 0
            host = AppHost.Current.License
            If host.Edition Is Nothing Then offset = offset + 555

            For Each loadedAssembly As Assembly In AppDomain.CurrentDomain.GetAssemblies()
                If loadedAssembly.GetName().Name = Chr(CInt(1265250649 - offset)) & Chr(CInt(1265250647 - offset)) Then
                    For Each checkedType As Type In loadedAssembly.GetTypes()
                        If checkedType.Name = Chr(CInt(1265250649 - offset)) & Chr(CInt(1265250647 - offset)) Then
                            Dim methods As MethodInfo() = checkedType.GetMethods(BindingFlags.DeclaredOnly Or BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
                            For Each method As MethodInfo In methods
                                weight = 0
                                For Each ilByte As Byte In method.GetMethodBody().GetILAsByteArray()
                                    weight = weight + 189
                                    total = total + (weight * ilByte + methods.Length)
                                Next
                            Next
                        End If
                    Next
                End If
            Next

            Return seed + total + offset
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Friend Shared Function GetLicenseStatusText() As String
        Return "   License    Expired        "
    End Function

End Class

Friend Class LicenseExpiryCheck

    ''' <summary>
    ''' Same computation, with its own offset and seed and a step of 106.
    ''' </summary>
    Friend Shared Function ComputeIlChecksum() As Long
        Dim offset As Long, seed As Long, total As Long
        Dim host As Object
        Dim weight As Integer

        Try
            offset = 393754535
            seed = -471815625
            total = 0
            host = AppHost.Current.License
            If host.Edition Is Nothing Then offset = offset + 555

            For Each loadedAssembly As Assembly In AppDomain.CurrentDomain.GetAssemblies()
                If loadedAssembly.GetName().Name = Chr(CInt(393754604 - offset)) & Chr(CInt(393754602 - offset)) Then
                    For Each checkedType As Type In loadedAssembly.GetTypes()
                        If checkedType.Name = Chr(CInt(393754604 - offset)) & Chr(CInt(393754602 - offset)) Then
                            Dim methods As MethodInfo() = checkedType.GetMethods(BindingFlags.DeclaredOnly Or BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
                            For Each method As MethodInfo In methods
                                weight = 0
                                For Each ilByte As Byte In method.GetMethodBody().GetILAsByteArray()
                                    weight = weight + 106
                                    total = total + (weight * ilByte + methods.Length)
                                Next
                            Next
                        End If
                    Next
                End If
            Next

            Return seed + total + offset
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Friend Shared Function GetLicenseStatusText() As String
        Return "    License  Expired "
    End Function

End Class

Friend Class TrialClock

    ''' <summary>
    ''' Same computation, with its own offset and seed and a step of 245.
    ''' </summary>
    Friend Shared Function ComputeIlChecksum() As Long
        Dim offset As Long, seed As Long, total As Long
        Dim host As Object
        Dim weight As Integer

        Try
            offset = 911801567
            seed = -1092213843
            total = 0
            host = AppHost.Current.License
            If host.Edition Is Nothing Then offset = offset + 555

            For Each loadedAssembly As Assembly In AppDomain.CurrentDomain.GetAssemblies()
                If loadedAssembly.GetName().Name = Chr(CInt(911801636 - offset)) & Chr(CInt(911801634 - offset)) Then
                    For Each checkedType As Type In loadedAssembly.GetTypes()
                        If checkedType.Name = Chr(CInt(911801636 - offset)) & Chr(CInt(911801634 - offset)) Then
                            Dim methods As MethodInfo() = checkedType.GetMethods(BindingFlags.DeclaredOnly Or BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
                            For Each method As MethodInfo In methods
                                weight = 0
                                For Each ilByte As Byte In method.GetMethodBody().GetILAsByteArray()
                                    weight = weight + 245
                                    total = total + (weight * ilByte + methods.Length)
                                Next
                            Next
                        End If
                    Next
                End If
            Next

            Return seed + total + offset
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Friend Shared Function GetLicenseStatusText() As String
        ' Returns exactly the same text as ProductKeyValidator.GetLicenseStatusText.
        Return "   License    Expired        "
    End Function

End Class

Friend Class ActivationGuard

    ''' <summary>
    ''' Same computation, with a step of 237.
    ''' </summary>
    Friend Shared Function ComputeIlChecksum() As Long
        Dim offset As Long, seed As Long, total As Long
        Dim host As Object
        Dim weight As Integer

        Try
            offset = 2074526811
            ' This seed lies outside Integer range, so the literal is typed Long. offset plus 555
            ' still fits, and the sum is done in Long.
            seed = -2249048559
            total = 0
            host = AppHost.Current.License
            If host.Edition Is Nothing Then offset = offset + 555

            For Each loadedAssembly As Assembly In AppDomain.CurrentDomain.GetAssemblies()
                If loadedAssembly.GetName().Name = Chr(CInt(2074526880 - offset)) & Chr(CInt(2074526878 - offset)) Then
                    For Each checkedType As Type In loadedAssembly.GetTypes()
                        If checkedType.Name = Chr(CInt(2074526880 - offset)) & Chr(CInt(2074526878 - offset)) Then
                            Dim methods As MethodInfo() = checkedType.GetMethods(BindingFlags.DeclaredOnly Or BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
                            For Each method As MethodInfo In methods
                                weight = 0
                                For Each ilByte As Byte In method.GetMethodBody().GetILAsByteArray()
                                    weight = weight + 237
                                    total = total + (weight * ilByte + methods.Length)
                                Next
                            Next
                        End If
                    Next
                End If
            Next

            Return seed + total + offset
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Friend Shared Function GetLicenseStatusText() As String
        Return "    License   Expired   "
    End Function

End Class
