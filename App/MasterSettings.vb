''' <summary>
''' The settings of the master output: its aspect ratio is that of the render host's output.
''' </summary>
Friend NotInheritable Class MasterSettings

    Public Shared Function GetAspectRatio() As calneRel.InputAspectRatioType
        Return CType(AppState.Host.AspectRatio, calneRel.InputAspectRatioType)
    End Function

End Class
