Imports calneRel

Friend Class BlankSource
    Inherits TitledSource

    ''' <summary>
    ''' Black source titled Blank, built from the guid alone.
    ''' </summary>
    Public Sub New(ByVal guid As Guid)
        MyBase.New(guid, Color.Black, False, False)
        Me._VideoType = VideoType.Blank
        Me._Title = "Blank"
    End Sub
End Class
