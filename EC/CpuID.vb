Imports System.Management
Imports System.IO

''' <summary>
''' This reads the name and ID of the first processor from WMI Win32_Processor. Where WMI is not
''' implemented (Mono on Linux), both come from /proc/cpuinfo instead, or are empty if it is missing.
''' </summary>
Public Class CpuID

    Public Shared Function GetProcessorName() As String
        Return GetProcessorValue("Name", "model name")
    End Function

    Public Shared Function GetProcessorID() As String
        Return GetProcessorValue("ProcessorId", "vendor_id", "cpu family", "model", "stepping")
    End Function

    Private Shared Function GetProcessorValue(ByVal wmiName As String, ByVal ParamArray cpuInfoNames() As String) As String
        Try
            Using search As New ManagementClass("Win32_Processor")
                For Each searchReturn As ManagementObject In search.GetInstances()
                    Using searchReturn
                        Return Convert.ToString(searchReturn(wmiName))
                    End Using
                Next searchReturn
            End Using
            Return ""
        Catch ex As NotImplementedException
            ' The values of the first processor listed, joined with "-" when more than one is named.
            If Not File.Exists("/proc/cpuinfo") Then
                Return ""
            End If
            Dim values As New List(Of String)
            For Each cpuInfoName As String In cpuInfoNames
                For Each line As String In File.ReadAllLines("/proc/cpuinfo")
                    Dim parts() As String = line.Split(New Char() {":"c}, 2)
                    If parts.Length = 2 AndAlso parts(0).Trim = cpuInfoName Then
                        values.Add(parts(1).Trim)
                        Exit For
                    End If
                Next line
            Next cpuInfoName
            Return String.Join("-", values)
        End Try
    End Function

End Class
