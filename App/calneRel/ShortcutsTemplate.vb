Namespace calneRel
Public Class ShortcutsTemplate
    Private _name As String
    ''' <summary>
    ''' Backing list for Shortcuts, created with the object so it starts empty rather than Nothing.
    ''' </summary>
    Private _listShortcuts As New List(Of Shortcut)
    Private _activatorsxml As String

    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property

    Public Property ActivatorsXML() As String
        Get
            Return _activatorsxml
        End Get
        Set(value As String)
            _activatorsxml = value
        End Set
    End Property

    Public Property Shortcuts() As Shortcut()
        Get
            ' ToArray returns a new array, so resizing or reassigning its slots leaves this list
            ' unchanged.
            Return _listShortcuts.ToArray
        End Get
        Set(ByVal value As Shortcut())
            ' Replaces all existing entries; passing Nothing empties the list before AddRange
            ' throws ArgumentNullException.
            _listShortcuts.Clear()
            _listShortcuts.AddRange(value)
        End Set
    End Property


End Class
End Namespace
