Namespace calneRel
''' <summary>
''' List view with the program's own style when CustomStyle is set.
''' </summary>
Public Class ExtendedListView
    Inherits ListView

    Private _customStyle As Boolean

    Public Property CustomStyle As Boolean
        Get
            Return _customStyle
        End Get
        Set(value As Boolean)
            _customStyle = value
            If value Then ListViewStyler.ApplyStyle(Me)
        End Set
    End Property

End Class
End Namespace
