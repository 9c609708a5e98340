''' <summary>
''' The program's host: what the running program holds for its parts (main form, licence).
''' </summary>
Partial Friend NotInheritable Class AppHost

    Friend Shared ReadOnly Property Current As calneRel.LicenseManager
        Get
            Return calneRel.LicenseManager.Instance
        End Get
    End Property

End Class
