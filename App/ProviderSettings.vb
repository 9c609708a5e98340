''' <summary>
''' What a provider shows: Caption is the caption of its settings entry. d, e, h and i are flags that
''' the base sets and YouTube clears; nothing in the program reads them yet.
''' </summary>
Friend Class ProviderSettings
    Public Caption As String
    Public d As Boolean
    Public e As Boolean
    Public h As Boolean
    Public i As Boolean
End Class
