' Checks a signed edition file against this machine and, once it passes, uses the edition's width
' and height limits to clamp and validate resolutions; it also fills combo boxes with sorted
' resolution lists. GE must run and return OK before Edition, ConvertResolution or the Validate
' methods give meaningful results, since those read slot 3812 of m_Edition, which only GE fills.
' GE verifies the file's RSA signature with an embedded public key, deserializes it as an Edition,
' then compares its machine key with GMK or SYSGMK. Both fingerprint the hardware, and GMK also
' draws on the OS install time from GID and the disk caption from GetHDSerialNumber.
Imports System.Management
Imports System.Globalization
Imports System.Security.Cryptography
Imports System.Xml.Serialization
Imports System.IO
Imports System.Text
Imports System.Drawing
Imports System.Windows.Forms


Public Class EC

    ''' <summary>
    ''' Outcome of GE; only OK means the edition was stored.
    ''' </summary>
    Public Enum EditionResult
        OK = 0
        Expired = 1
        DifferentMachine = 2
        Corrupt = 3
        Empty = 4
        InvalidDate = 5
        DifferentMachineActivate = 6
    End Enum

    ''' <summary>
    ''' Has 4097 slots, but the code here reads and writes only index 3812, which holds its default
    ''' value until GE succeeds.
    ''' </summary>
    Private m_Edition(4096) As Edition

    Public ReadOnly Property Edition() As Edition
        Get
            Return m_Edition(3812)
        End Get
    End Property

    ''' <summary>
    ''' Returns the OS install time from WMI as a 14-digit yyyyMMddHHmmss string. If WMI is missing,
    ''' has no instance or gives a value of the wrong length, the 1970-01-01 fallback is used.
    ''' </summary>
    Private Function GID() As String
        Dim Utc As DateTime = DateSerial(1970, 1, 1)
        Try
        Using search As New ManagementClass("Win32_OperatingSystem")
            Dim datum As String
            ' Only the first instance is read, because of the Exit For below.
            For Each searchReturn As ManagementObject In search.GetInstances()
                Using searchReturn
                    datum = searchReturn("InstallDate").ToString.Split(".")(0)
                    If datum.Length = 14 Then
                        Dim yyyy As String = datum.Substring(0, 4)
                        Dim yy As String = datum.Substring(2, 2)
                        Dim mm As String = datum.Substring(6, 2)
                        Dim dd As String = datum.Substring(8, 2)
                        Dim hh As String = datum.Substring(10, 2)
                        Dim nn As String = datum.Substring(12, 2)
                        datum = yyyy & "-" & yy _
                              & "-" & mm & " " & dd _
                              & ":" & hh & ":" & nn
                        ' On failure TryParse overwrites Utc with Date.MinValue, so an unparsable
                        ' date yields 00010101000000 rather than the 1970 fallback.
                        If Date.TryParse(datum, Utc) Then
                            Utc = Utc.ToUniversalTime()
                        End If
                    End If
                    Exit For
                End Using
            Next searchReturn
        End Using
        Catch ex As NotImplementedException
            ' Mono has no WMI, so no install date is found.
        End Try
        ' The fixed format keeps this text stable between runs, which GMK needs.
        Return Utc.ToString("yyyyMMddHHmmss")
    End Function

    ''' <summary>
    ''' Alternative machine key accepted by GE: processor name and ID joined by a space,
    ''' ASCII-encoded, Base64-encoded and wrapped in braces.
    ''' </summary>
    Public Function SYSGMK() As String
        Return "{" & Convert.ToBase64String(System.Text.Encoding.ASCII.GetBytes(CpuID.GetProcessorName + " " + CpuID.GetProcessorID)) & "}"
    End Function

    'Get Machine Key
    Public Function GMK() As String
        ' Builds the main machine key from seven fields separated by a space byte (32), followed
        ' by a literal "2", then Base64-encodes it. Any change to OS name, machine name, processor
        ' count, region, processor ID, disk caption or install time gives a different key, and GE
        ' then reports a different machine.
        Dim keyBytes As New List(Of Byte)

        ' ASCII encoding turns non-ASCII characters into '?', so names differing only in such
        ' characters give the same bytes.
        For Each i As Byte In System.Text.Encoding.ASCII.GetBytes(My.Computer.Info.OSFullName)
            keyBytes.Add(i)
        Next
        keyBytes.Add(32)

        ' Upper-casing makes the key independent of the machine name's case.
        For Each i As Byte In System.Text.Encoding.ASCII.GetBytes(Environment.MachineName.ToUpper)
            keyBytes.Add(i)
        Next
        keyBytes.Add(32)

        For Each i As Byte In System.Text.Encoding.ASCII.GetBytes(Environment.ProcessorCount.ToString)
            keyBytes.Add(i)
        Next
        keyBytes.Add(32)

        For Each i As Byte In System.Text.Encoding.ASCII.GetBytes(RegionInfo.CurrentRegion.EnglishName)
            keyBytes.Add(i)
        Next
        keyBytes.Add(32)

        Dim processorId As String = CpuID.GetProcessorID
        For Each i As Byte In System.Text.Encoding.ASCII.GetBytes(processorId)
            keyBytes.Add(i)
        Next
        keyBytes.Add(32)

        For Each i As Byte In System.Text.Encoding.ASCII.GetBytes(GetHDSerialNumber)
            keyBytes.Add(i)
        Next
        keyBytes.Add(32)

        For Each i As Byte In System.Text.Encoding.ASCII.GetBytes(GID)
            keyBytes.Add(i)
        Next
        keyBytes.Add(32)

        ' The trailing "2" is part of the key text, so a stored key must end the same way to
        ' match.
        For Each i As Byte In System.Text.Encoding.ASCII.GetBytes("2")
            keyBytes.Add(i)
        Next

        Return Convert.ToBase64String(keyBytes.ToArray)
    End Function

    Friend Function GetHDSerialNumber() As String
        ' This is the system drive letter with its colon, such as "C:". The method returns the
        ' caption of the first physical disk behind it, or an empty string if none is found.
        ' On Mono under Linux there is no system drive letter, so no disk is found.
        If Environment.SystemDirectory.Length < 2 Then
            Return ""
        End If
        ' The comparison below ignores case, so "c:" and "C:" both match.
        Dim FDrive As String = Environment.SystemDirectory.Substring(0, 2)
        Using search As New ManagementClass("Win32_LogicalDisk")
            For Each LogicalDisk As ManagementObject In search.GetInstances()
                Dim DriveName As String = CType(LogicalDisk.Item("DeviceID"), String)
                If Not String.IsNullOrEmpty(DriveName) AndAlso DriveName.ToLower = FDrive.ToLower Then
                    ' Walks logical disk to partitions to physical drives and returns the first
                    ' drive that has a caption.
                    For Each Partition As ManagementObject In LogicalDisk.GetRelated("Win32_DiskPartition")
                        For Each DriveSearch As ManagementObject In Partition.GetRelated("Win32_DiskDrive")
                            If DriveSearch.Item("Caption") IsNot Nothing Then
                                Return CType(DriveSearch.Item("Caption"), String)
                            End If
                        Next
                    Next
                End If
            Next
        End Using
        Return ""
    End Function

    ''' <summary>
    ''' Adds the size as "WIDTHxHEIGHT" text, the form GetSize parses back.
    ''' </summary>
    Friend Sub _AddCRes(ByVal cbo As ComboBox, ByVal s As Size)
        cbo.Items.Add(s.Width & "x" & s.Height)
    End Sub
    ''' <summary>
    ''' Refills the box with six fixed input sizes in ascending order and selects the entry equal to
    ''' szSelected; with no match nothing is selected after the clear.
    ''' </summary>
    Public Sub FillInputResolution(ByVal cbObj As ComboBox, ByVal szSelected As String)
        With cbObj
            .Items.Clear()
        End With
        Dim res As New List(Of Size)
        res.Add(New Size(208, 156))
        res.Add(New Size(232, 174))
        res.Add(New Size(240, 180))
        res.Add(New Size(288, 216))
        res.Add(New Size(320, 240))
        res.Add(New Size(400, 300))
        Dim comparer As New SizeComparer
        res.Sort(comparer)
        For Each cres As Size In res
            _AddCRes(cbObj, cres)
        Next cres
        For Each item As Object In cbObj.Items
            ' Items are the strings added by _AddCRes, so this is a late-bound string comparison.
            If item = szSelected Then
                cbObj.SelectedItem = item
                Exit For
            End If
        Next item
    End Sub
    ''' <summary>
    ''' Parses "640x480" into Size(640, 480). Empty text or text without "x" throws. Each part is
    ''' converted to Integer implicitly, so "640xabc" throws a conversion error, and parts after a
    ''' second "x" are ignored.
    ''' </summary>
    Public Function GetSize(ByVal szSize As String) As Size
        If String.IsNullOrEmpty(szSize) OrElse (Not szSize.Contains("x")) Then
            Throw New Exception("Invalid Size")
        End If
        Dim s() As String = szSize.Split("x")
        Dim sz As New Size(s(0), s(1))
        Return sz
    End Function
    Public Sub FillResolution(ByVal cbObj As ComboBox, ByVal szSelected As String, ByVal bCapture As Boolean, ByVal bAuto As Boolean)
        With cbObj
            .Items.Clear()
        End With
        ' "Auto" is added before the sorted sizes, so it always stays first.
        If bAuto Then
            cbObj.Items.Add("Auto")
        End If
        Dim res As New List(Of Size)
        res.Add(New Size(160, 120))
        res.Add(New Size(384, 216))
        res.Add(New Size(384, 288))
        res.Add(New Size(400, 300))
        res.Add(New Size(640, 360))
        res.Add(New Size(720, 405))
        res.Add(New Size(768, 432))

        res.Add(New Size(854, 480))

        res.Add(New Size(864, 486))
        ' VGA
        res.Add(New Size(320, 240))
        res.Add(New Size(640, 480))
        'Start of addition for ntsc 720x480
        res.Add(New Size(720, 480))
        res.Add(New Size(720, 486))
        'Start of addition for pal 720x576
        res.Add(New Size(720, 576))
        'Start of addition for 768x576
        res.Add(New Size(768, 576))

        res.Add(New Size(800, 600))
        ' 1024x576
        res.Add(New Size(1024, 576))
        ' 1024x768
        res.Add(New Size(1024, 768))
        ' 1280x720
        res.Add(New Size(1280, 720))
        ' 1280x1024
        res.Add(New Size(1280, 1024))
        ' 1680x1050
        res.Add(New Size(1680, 1050))

        res.Add(New Size(1920, 960))
        res.Add(New Size(1920, 1080))

        res.Add(New Size(2048, 1556))
        res.Add(New Size(2560, 1440))
        res.Add(New Size(3840, 1920))
        res.Add(New Size(3840, 2160))
        res.Add(New Size(4096, 2160))

        Dim comparer As New SizeComparer
        res.Sort(comparer)
        For Each cres As Size In res
            _AddCRes(cbObj, cres)
        Next cres
        ' A match for szSelected is chosen and ends the loop; otherwise "720x576", passed on the
        ' way, stays selected. For "1280x720", 720x576 is selected first, then replaced. For
        ' "999x1", 720x576 remains.
        For Each item As Object In cbObj.Items
            If item = szSelected Then
                cbObj.SelectedItem = item
                Exit For
            ElseIf item = "720x576" Then
                cbObj.SelectedItem = item
            End If
        Next item

    End Sub

    ''' <summary>
    ''' Clamps to the edition's limits, returning the full maximum size if either limit is exceeded.
    ''' Height gets 8 pixels of slack: with a maximum of 1920x1080, 1920x1088 passes unchanged while
    ''' 1920x1089 becomes 1920x1080.
    ''' </summary>
    Public Function ConvertResolution(ByVal width As Integer, ByVal height As Integer) As Size
        If width > m_Edition(3812).maximumWidth Or
        height > m_Edition(3812).maximumHeight + 8 Then
            Dim tmp As New Size(m_Edition(3812).maximumWidth, m_Edition(3812).maximumHeight)
            Return tmp
        Else
            Dim tmp As New Size(width, height)
            Return tmp
        End If
    End Function


    Public Function ConvertResolutionString(ByVal size As String) As Size
        Dim s As Size = GetSize(size)
        Return ConvertResolution(s.Width, s.Height)
    End Function
    ''' <summary>
    ''' True only when ConvertResolution leaves the size unchanged, that is, when it fits the
    ''' edition's limits.
    ''' </summary>
    Public Function ValidateResolution(ByVal width As Integer, ByVal height As Integer) As Boolean
        Dim s1 As Size = New Size(width, height)
        Dim s2 As Size = ConvertResolution(s1.Width, s1.Height)
        If s1 = s2 Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Function ValidateResolutionString(ByVal size As String) As Boolean
        Dim s1 As Size = GetSize(size)
        Dim s2 As Size = ConvertResolution(s1.Width, s1.Height)
        If s1 = s2 Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Checks an edition file against its detached Base64 signature in this order: both files exist
    ''' (else Empty), the edition file is not dated in the future (InvalidDate), the embedded key
    ''' text hashes as expected (Empty), the signature verifies (Corrupt), the machine key matches,
    ''' the expiry date has not passed (Expired) and the limits are in range (Corrupt). Only then is
    ''' the edition stored.
    ''' </summary>
    Public Function GE(ByVal editionPath As String, ByVal signaturePath As String) As EC.EditionResult


        If File.Exists(editionPath) And File.Exists(signaturePath) Then

            Dim fi As New FileInfo(editionPath)
            ' A last-write time later than the current clock ends the check here.
            If DateTime.Compare(Now, fi.LastWriteTime) < 0 Then
                Return EditionResult.InvalidDate
            End If

            Dim XmlStr As String = File.ReadAllText(editionPath)
            Dim Sig As String = File.ReadAllText(signaturePath)

            ' The signature covers the text as ASCII bytes, so non-ASCII characters become '?'
            ' before verification.
            Dim bytes() As Byte = Encoding.ASCII.GetBytes(XmlStr)
            Dim Sigbytes() As Byte = Convert.FromBase64String(Sig)

            Dim XMLPK As New StringBuilder


            Dim PK() As Byte

            XMLPK.AppendLine("<RSAKeyValue>")
            XMLPK.AppendLine("<Modulus>jPnoJrR0S31QmNz3206vVQ4zW8f6ulsy+f5ludyrgxOTdKwc4rEVjbKT1Ra5gCyYNjBpsYJCFVdaW5JJWQxSeaeKeTvQiFRs56/kaoF1AzDekUe3brI/FRSPBHS2v3n3fX5dKA1ApyWJJogA0MY5SmW2HyEJURDWgTudJdzDG8E=</Modulus>")
            XMLPK.AppendLine("<Exponent>AQAB</Exponent>")
            XMLPK.AppendLine("</RSAKeyValue>")

            PK = System.Text.Encoding.ASCII.GetBytes(XMLPK.ToString)

            Dim HMAC As New Security.Cryptography.HMACSHA512

            With HMAC
                .Key = New Byte() {0, 0, 0, 0, 0, 0, 0, 0}
            End With

            ' The key text, including the line breaks AppendLine adds, is hashed and compared with
            ' eight fixed 64-bit words, so any change to it returns Empty.
            Dim hash() As Byte = HMAC.ComputeHash(PK)

            If BitConverter.ToInt64(hash, 0) <> 1813728943995302949 _
    Or BitConverter.ToInt64(hash, 8) <> -7556201461707654731 _
    Or BitConverter.ToInt64(hash, 16) <> -972077593002683491 _
    Or BitConverter.ToInt64(hash, 24) <> -164395579521512065 _
    Or BitConverter.ToInt64(hash, 32) <> 4202349661996818261 _
    Or BitConverter.ToInt64(hash, 40) <> -5183663201444673245 _
    Or BitConverter.ToInt64(hash, 48) <> 4310627181505295844 _
    Or BitConverter.ToInt64(hash, 56) <> 803053581331287088 Then
                Return EditionResult.Empty
            End If

            Dim RSA As New RSACryptoServiceProvider

            RSA.FromXmlString(XMLPK.ToString)

            ' VerifyData hashes the file bytes with SHA-1 and checks them against the signature
            ' using the embedded public key.
            If RSA.VerifyData(bytes, "SHA1", Sigbytes) Then

                Dim xsz As New XmlSerializer(GetType(Edition))

                Using sr As New StringReader(XmlStr)

                    Dim myIERES As Edition = xsz.Deserialize(sr)


                    ' Either key form is accepted. The description picks the mismatch result:
                    ' Trial or Basic give DifferentMachine, any other description gives
                    ' DifferentMachineActivate.
                    If myIERES.machineKey <> GMK() And myIERES.machineKey <> SYSGMK() Then

                        If myIERES.description = "Trial" Or myIERES.description = "Basic" Then
                            Return EC.EditionResult.DifferentMachine
                        Else
                            Return EC.EditionResult.DifferentMachineActivate
                        End If

                    End If

                    If DateTime.Compare(myIERES.expiryDate, Now) < 0 Then
                        Return EditionResult.Expired
                    End If

                    ' Limits above 4096 pixels or 1000 inputs, or a missing description or machine
                    ' key, mark the file Corrupt even when the signature is valid.
                    If myIERES.maximumWidth > 4096 Or myIERES.maximumHeight > 4096 _
                         Or myIERES.inputs > 1000 Or String.IsNullOrEmpty(myIERES.description) _
                        Or String.IsNullOrEmpty(myIERES.machineKey) Then
                        Return EditionResult.Corrupt
                    End If

                    m_Edition(3812) = myIERES

                    ' Sets the return value without leaving; the function falls through to its end
                    ' and returns OK.
                    GE = EditionResult.OK

                End Using
            Else
                Return EditionResult.Corrupt
            End If

        Else

            Return EditionResult.Empty

        End If


    End Function

End Class

''' <summary>
''' Orders sizes by width, then height, so 720x480 comes before 720x576, and both come before
''' 768x432.
''' </summary>
Class SizeComparer
    Implements IComparer(Of Size)
    Public Function Compare(ByVal x As Size, ByVal y As Size) As Integer Implements IComparer(Of Size).Compare
        If x = y Then
            Return 0
        End If
        ' Compare the specified attribute.
        If x.Width < y.Width Then
            Return -1
        ElseIf x.Width > y.Width Then
            Return 1
        Else
            If x.Height < y.Height Then
                Return -1
            ElseIf x.Height > y.Height Then
                Return 1
            Else
                Return 0
            End If
        End If
    End Function
End Class
