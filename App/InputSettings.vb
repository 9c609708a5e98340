''' <summary>
''' The settings new inputs take: the aspect ratio they are shown in.
''' </summary>
Friend NotInheritable Class InputSettings

    Private Shared m_AspectRatio As calneRel.InputAspectRatioType = calneRel.InputAspectRatioType.Widescreen

    Public Shared Function GetAspectRatio() As calneRel.InputAspectRatioType
        Return m_AspectRatio
    End Function

    Public Shared Sub SetAspectRatio(ByVal value As calneRel.InputAspectRatioType)
        m_AspectRatio = value
    End Sub

End Class
