''' <summary>
''' Placeholder object whose one property, Name, always returns the fixed text "None".
''' </summary>
Friend Class DesignNullObject

  Public ReadOnly Property Name() As String
    Get
      Return "None"
    End Get
  End Property

End Class
