''' <summary>
''' Event arguments holding a single Rectangle, fixed by the constructor and readable only through
''' the Rectangle property.
''' </summary>
Friend Class SelectionEventArgs
  Inherits EventArgs

  Private m_Rectangle As Rectangle

  Public ReadOnly Property Rectangle() As Rectangle
    Get
      Return m_Rectangle
    End Get
  End Property


  Public Sub New(ByVal r As Rectangle)
    m_Rectangle = r
  End Sub

End Class
