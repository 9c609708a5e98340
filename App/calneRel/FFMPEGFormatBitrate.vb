Namespace calneRel
''' <summary>
''' Represents a FFMPEGFormatBitrate
''' </summary>
Public Class FFMPEGFormatBitrate

    ''' <summary>
    ''' Create a new instance using the specific XmlNode
    ''' </summary>
    ''' <param name="n">The XmlNode to use</param>
    Public Sub New(ByVal n As System.Xml.XmlNode)
        ' can have bitRate with name attribute

        Me.mValue = n.InnerText
        ' Name defaults to the element text, so a bitRate without a name attribute displays its
        ' value.
        Me.mName = n.InnerText
        ' A name attribute changes only the label; Value always stays the element text.
        Dim name As System.Xml.XmlNode = n.Attributes.GetNamedItem("name")
        If Not name Is Nothing Then
            Me.mName = name.InnerText
        End If

    End Sub

    Private mName As String
    Private mValue As String

    ''' <summary>
    ''' Returns the name of a FFMPEGFormatBitrate
    ''' </summary>
    Public ReadOnly Property Name As String
        Get
            Return Me.mName
        End Get
    End Property


    ''' <summary>
    ''' Returns the value of a FFMPEGFormatBitrate
    ''' </summary>
    Public ReadOnly Property Value As String
        Get
            Return Me.mValue
        End Get
    End Property



End Class
End Namespace
