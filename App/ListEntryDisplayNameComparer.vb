''' <summary>
''' Orders input sources by DisplayName with culture-sensitive comparison, treating a null on either
''' side as equal.
''' </summary>
Friend Class ListEntryDisplayNameComparer
    Implements IComparer(Of InputSource)

    Public Function Compare(x As InputSource, y As InputSource) As Integer Implements IComparer(Of InputSource).Compare
        If x Is Nothing Or y Is Nothing Then Return 0
        Return String.Compare(x.DisplayName, y.DisplayName)
    End Function

End Class
