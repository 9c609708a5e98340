''' <summary>
''' Passes a change of an input's state (tally, dynamic input) to whoever shows or sends it.
''' </summary>
Friend NotInheritable Class ChangeDispatcher

    Friend Shared Event Changed(ByVal source As Object, ByVal change As DynamicInputChange)

    Friend Shared Sub Dispatch(ByVal source As Object, ByVal change As DynamicInputChange)
        RaiseEvent Changed(source, change)
    End Sub

End Class

''' <summary>
''' One named state of an input turned on or off, e.g. ("DynamicInput", "0", True).
''' </summary>
Friend Class DynamicInputChange

    Friend ReadOnly Name As String
    Friend ReadOnly Key As String
    Friend ReadOnly Value As Boolean

    Friend Sub New(ByVal name As String, ByVal key As String, ByVal value As Boolean)
        Me.Name = name
        Me.Key = key
        Me.Value = value
    End Sub

End Class
