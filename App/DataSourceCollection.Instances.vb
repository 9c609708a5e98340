Imports DataSourceAPI

Partial Friend Class DataSourceCollection

    Private ReadOnly m_Instances As New List(Of DataSourceInstance)

    ''' <summary>
    ''' The data source instances of the profile, in the order they were set up.
    ''' </summary>
    Public ReadOnly Property Instances As DataSourceInstance()
        Get
            Return m_Instances.ToArray()
        End Get
    End Property

    ''' <summary>
    ''' The instance with that ID, or Nothing.
    ''' </summary>
    Public Function GetInstance(ByVal id As String) As DataSourceInstance
        Return m_Instances.Find(Function(i) i.ID = id)
    End Function

End Class
