''' <summary>
''' Transition names as the session stores them.
''' </summary>
Friend NotInheritable Class TransitionNames

    ''' <summary>
    ''' The effect of the name (Fade, Zoom, ...); a name that is none of them (a stinger, an empty
    ''' one) is Cut.
    ''' </summary>
    Public Shared Function ToEffect(ByVal name As String) As calneRel.TransitionEffect
        Dim effect As calneRel.TransitionEffect
        If Not String.IsNullOrEmpty(name) AndAlso [Enum].TryParse(name, True, effect) Then Return effect
        Return calneRel.TransitionEffect.Cut
    End Function

End Class
