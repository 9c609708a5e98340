''' <summary>
''' The program's host: the video call seats the licence allows, the log folder, and the server
''' host the calls use for short links and STUN.
''' </summary>
Partial Friend NotInheritable Class AppHost

    ''' <summary>
    ''' The call seats taken by the call inputs.
    ''' </summary>
    Friend Shared ReadOnly CallLicense As New CallLicense

    ''' <summary>
    ''' The folder the program's logs are written to, made if missing.
    ''' </summary>
    Friend Shared Function GetLogFolder() As String
        Dim folder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "calneRel", "Logs")
        IO.Directory.CreateDirectory(folder)
        Return folder
    End Function

End Class

''' <summary>
''' The call seats: how many host and guest calls are open. A seat is only given while the licence
''' holds an edition.
''' </summary>
Friend Class CallLicense

    Private m_Hosts As Integer
    Private m_Guests As Integer
    Private m_Info As CallLicenseInfo

    ''' <summary>
    ''' Reads the licence's key for the call servers; it stays Nothing while no edition is held.
    ''' </summary>
    Public Sub Init()
        m_Info = New CallLicenseInfo With {.productKey = AppHost.Current.License.Edition?.machineKey}
    End Sub

    Public ReadOnly Property Info As CallLicenseInfo
        Get
            Return m_Info
        End Get
    End Property

    Public Function Count(ByVal host As Boolean) As Integer
        Return If(host, m_Hosts, m_Guests)
    End Function

    ''' <summary>
    ''' Takes a seat; refused with FEATURE_NOT_SUPPORTED while no edition is held.
    ''' </summary>
    Public Sub Add(ByVal host As Boolean)
        If Not AppHost.Current.w() Then Throw New calneRel.CALNERELException(calneRel.CALNERELError.FEATURE_NOT_SUPPORTED, "VideoCall", Nothing)
        If host Then m_Hosts += 1 Else m_Guests += 1
    End Sub

End Class

Friend Class CallLicenseInfo
    Public productKey As String
End Class

''' <summary>
''' The registration of this machine's call host: registered once an edition is held, with the
''' host call kept under HostCallID.
''' </summary>
Friend NotInheritable Class Registration

    Public Shared HostCallID As Guid

    Public Shared ReadOnly Property IsRegistered As Boolean
        Get
            Return AppHost.Current.w()
        End Get
    End Property

End Class

''' <summary>
''' The expected IL checksum of the licence library (LicenseCheck compares its own against it). It
''' belongs to the signed release and is not in the program's sources, so no checksum matches it.
''' </summary>
Friend NotInheritable Class ConstantSource1388

    Public Shared Function GetValue() As Long
        Return Long.MinValue
    End Function

End Class
