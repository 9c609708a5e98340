Namespace calneRel
''' <summary>
''' Flat button of the main window and the dialogs; ActiveImage is drawn over the face while it is set.
''' </summary>
Public Class StyledButton
    Inherits Button

    Private _activeImage As Image

    Public Property ActiveImage As Image
        Get
            Return _activeImage
        End Get
        Set(value As Image)
            _activeImage = value
            Invalidate()
        End Set
    End Property

    Public Property ButtonFlatStyle As FlatStyle
        Get
            Return FlatStyle
        End Get
        Set(value As FlatStyle)
            FlatStyle = value
        End Set
    End Property

    Public Property CornerRadius As Integer

    ''' <summary>
    ''' The image drawn on the button's face: ActiveImage under another name.
    ''' </summary>
    Public Property ButtonImage As Image
        Get
            Return ActiveImage
        End Get
        Set(value As Image)
            ActiveImage = value
        End Set
    End Property

    ''' <summary>
    ''' The replay designers' names of the flat style and the corner radius: ButtonStyle, and
    ''' StateCount and ButtonPadding (the radius).
    ''' </summary>
    Public Property ButtonStyle As FlatStyle
        Get
            Return ButtonFlatStyle
        End Get
        Set(value As FlatStyle)
            ButtonFlatStyle = value
        End Set
    End Property

    Public Property StateCount As Integer
        Get
            Return CornerRadius
        End Get
        Set(value As Integer)
            CornerRadius = value
        End Set
    End Property

    Public Property ButtonPadding As Integer
        Get
            Return CornerRadius
        End Get
        Set(value As Integer)
            CornerRadius = value
        End Set
    End Property

    ''' <summary>
    ''' Set by the designer to 0 beside the button's size; the button draws nothing from it.
    ''' </summary>
    Public Property Size2 As Integer

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        If _activeImage IsNot Nothing Then
            e.Graphics.DrawImage(_activeImage, (Width - _activeImage.Width) \ 2, (Height - _activeImage.Height) \ 2)
        End If
    End Sub

End Class
End Namespace
