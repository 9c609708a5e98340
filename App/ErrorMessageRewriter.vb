''' <summary>
''' The type of AppState.ErrorTexts: rewrites the built-in error texts; the built-in text stands.
''' </summary>
Friend Class ErrorMessageRewriter

    Friend Function GetErrorMessage(ByVal e As calneRel.CALNERELError, ByVal text As String) As String
        Return text
    End Function

End Class
