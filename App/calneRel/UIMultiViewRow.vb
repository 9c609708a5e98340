Namespace calneRel
''' <summary>
''' One layer row of the input settings' multi view.
''' </summary>
Public Class UIMultiViewRow
    Inherits UserControl

End Class
End Namespace
