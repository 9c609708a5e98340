Imports System.IO

Namespace calneRel
''' <summary>
''' The program's licence: the edition that EC.GE accepted at start, and the two licence files it
''' reads from the program's settings folder.
''' </summary>
Public Class LicenseManager

    Public Shared ReadOnly Instance As New LicenseManager

    ''' <summary>
    ''' Its Edition stays Nothing until GE has returned OK.
    ''' </summary>
    Public ReadOnly License As New EC.EC

    Private ReadOnly m_Folder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "calneRel")

    ''' <summary>
    ''' Checks the stored edition and signature files; on OK the edition is held.
    ''' </summary>
    Public Function c() As EC.EC.EditionResult
        Try
            Return License.GE(Path.Combine(m_Folder, "EditionStore.xml"), Path.Combine(m_Folder, "Signature.xml"))
        Catch ex As FormatException
            ' GE throws on a signature that is not Base64: a damaged pair like any other.
            Return EC.EC.EditionResult.Corrupt
        End Try
    End Function

    ''' <summary>
    ''' Features beyond the free ones need an edition held.
    ''' </summary>
    Public Function w() As Boolean
        Return License.Edition IsNot Nothing
    End Function

    Public Function ParseSize(ByVal size As String) As Size
        Return License.GetSize(size)
    End Function

    Public Function GetMachineID() As String
        Return License.GMK()
    End Function

    ''' <summary>
    ''' Stores the two files where the start's check reads them; they apply at the next start.
    ''' </summary>
    Public Sub RegisterManual(ByVal edition As String, ByVal signature As String)
        Directory.CreateDirectory(m_Folder)
        File.Copy(edition, Path.Combine(m_Folder, "EditionStore.xml"), True)
        File.Copy(signature, Path.Combine(m_Folder, "Signature.xml"), True)
    End Sub

End Class
End Namespace
