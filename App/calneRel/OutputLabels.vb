Namespace calneRel
''' <summary>
''' Names of the numbered outputs as the settings window labels them.
''' </summary>
Public Module OutputLabels

    ''' <summary>
    ''' Row 0 is Output 1, so row 3 is labelled "Output 4".
    ''' </summary>
    Public Function GetAuxOutputLabel(ByVal index As Integer) As String
        Return "Output " & (index + 1)
    End Function

End Module
End Namespace
