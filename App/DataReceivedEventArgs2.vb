''' <summary>
''' Event data holding one received string, set at construction and read back unchanged through
''' Text.
''' </summary>
Friend Class DataReceivedEventArgs2
    Inherits System.EventArgs

    Dim _text As String

    Public Sub New(ByVal RXstring As String)
        _text = RXstring
    End Sub

    Public ReadOnly Property Text() As String
        Get
            Return _text
        End Get

    End Property
End Class
