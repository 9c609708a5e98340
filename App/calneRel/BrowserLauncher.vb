''' <summary>
''' Program-wide helpers; here the custom colours that every colour dialog shares.
''' </summary>
Partial Friend Class BrowserLauncher

    Private Shared _customColours As New List(Of Integer)

    Public Shared Function DialogGetCustomColourList() As List(Of Integer)
        Return _customColours
    End Function

    Public Shared Sub DialogSetCustomColourList(ByVal colours() As Integer)
        _customColours = New List(Of Integer)(colours)
    End Sub

End Class
