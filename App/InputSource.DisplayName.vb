Partial Public Class InputSource

    ''' <summary>
    ''' The name lists show, for sorting by ListEntryDisplayNameComparer.
    ''' </summary>
    Public ReadOnly Property DisplayName As String
        Get
            Return Name
        End Get
    End Property

End Class
