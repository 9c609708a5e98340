Namespace calneRel
''' <summary>
''' A named list of inputs played in turn; the document keeps its playlists in a PlayListCollection.
''' </summary>
Public Class PlayList
    Public Name As String
    Public Items As New List(Of String)

    Public Overrides Function ToString() As String
        Return Name
    End Function
End Class
End Namespace
