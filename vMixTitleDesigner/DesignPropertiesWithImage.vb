' Property set for an Image element. It exposes the image source as a string, edited through
' SourceEditor, and the element's stretch mode.
Option Strict On
Option Explicit On
Class DesignPropertiesWithImage
    Inherits DesignProperties
    Public Sub New(ByVal element As System.Windows.FrameworkElement, ByVal canvas As DesignCanvas)
        MyBase.New(element, canvas)
    End Sub

    <System.ComponentModel.Editor(GetType(SourceEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property Source() As String
        Get
            Dim img As System.Windows.Controls.Image = CType(m_Element, System.Windows.Controls.Image)
            ' Nothing when no image is set; otherwise the ToString text of the source.
            If img.Source Is Nothing Then Return Nothing Else Return img.Source.ToString
        End Get
        Set(ByVal value As String)
            Dim img As System.Windows.Controls.Image = CType(m_Element, System.Windows.Controls.Image)
            If value Is Nothing Then
                img.Source = Nothing
            Else
                ' The string must be an absolute URI, such as a full file path. New Uri throws on
                ' a relative or malformed value before the old source is replaced.
                img.Source = New System.Windows.Media.Imaging.BitmapImage(New System.Uri(value))
            End If
        End Set
    End Property

    Public Property Stretch() As System.Windows.Media.Stretch
        Get
            Dim img As System.Windows.Controls.Image = CType(m_Element, System.Windows.Controls.Image)
            Return img.Stretch
        End Get
        Set(ByVal value As System.Windows.Media.Stretch)
            Dim img As System.Windows.Controls.Image = CType(m_Element, System.Windows.Controls.Image)
            img.Stretch = value
        End Set
    End Property

End Class
