' Event data that carries a FlashException, so error event handlers can read it through the
' Exception property.
Namespace calneRel
Public Class FlashErrorEventArgs
    Inherits EventArgs
    Public Sub New(ByVal ex As FlashException)
        Me.mException = ex
    End Sub

    Private mException As FlashException

    Public ReadOnly Property Exception As FlashException
        Get
            Return Me.mException
        End Get
    End Property
End Class
End Namespace
