''' <summary>
''' Managed contract pairing an Execute action with a GetDescription string.
''' </summary>
Friend Interface IDescribable
    Sub Execute()
    Function GetDescription() As String
End Interface
