''' <summary>
''' Brings the aspect ratio new inputs take in line with the master output's.
''' </summary>
Friend NotInheritable Class AspectRatioHelper

    Public Shared Sub Apply()
        InputSettings.SetAspectRatio(MasterSettings.GetAspectRatio())
    End Sub

End Class
