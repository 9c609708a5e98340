''' <summary>
''' The type of AppState.Filters.
''' </summary>
Friend Class InputFilter

    ''' <summary>
    ''' After an input is drawn into the mix: gives the matrix it was placed with (its own, or the
    ''' transition's for the outgoing or, with incoming, the incoming picture), which its filters
    ''' are drawn by.
    ''' </summary>
    Friend Shared Sub GetDrawMatrix(ByVal input As CallPanelBase, ByRef matrix As SlimDX.Matrix, ByVal aspect As calneRel.InputAspectRatioType, ByVal transition As IDrawable, ByVal opacity As Single, ByVal incoming As Boolean)
        If transition Is Nothing Then
            matrix = input.PrimaryMatrix
        ElseIf incoming Then
            matrix = transition.GetProjection()
        Else
            matrix = transition.GetTransform()
        End If
    End Sub

End Class
