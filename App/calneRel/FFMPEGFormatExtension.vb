Namespace calneRel
''' <summary>
''' Describes one format element; attributes missing from it keep the MOV defaults below.
''' </summary>
Public Class FFMPEGFormatExtension

    Public Sub New(ByVal n As System.Xml.XmlNode)

        Dim name As System.Xml.XmlNode = n.Attributes.GetNamedItem("name")
        If Not name Is Nothing Then
            Me.mName = name.InnerText
        End If

        Dim ext As System.Xml.XmlNode = n.Attributes.GetNamedItem("ext")
        If Not ext Is Nothing Then
            Me.mExtension = ext.InnerText
        End If

        Dim type As System.Xml.XmlNode = n.Attributes.GetNamedItem("type")
        If Not type Is Nothing Then
            Me.mType = type.InnerText
        End If

        '<formats>
        '   <format name = "MOV" ext=".mov" type="mov">
    End Sub

    ''' <summary>
    ''' Each default survives when its attribute is missing, e.g. an element with only name="MP4"
    ''' keeps ext ".mov" and type "mov".
    ''' </summary>
    Private mName As String = "MOV"
    Private mExtension As String = ".mov"
    Private mType As String = "mov"

    ''' <summary>
    ''' Returns the name of a codec extension
    ''' </summary>
    Public ReadOnly Property Name As String
        Get
            Return Me.mName
        End Get
    End Property

    ''' <summary>
    ''' Returns the extension associated with a codec
    ''' </summary>
    Public ReadOnly Property Ext As String
        Get
            Return Me.mExtension
        End Get
    End Property

    ''' <summary>
    ''' Returns the type of the specific codec
    ''' </summary>
    Public ReadOnly Property Type As String
        Get
            Return Me.mType
        End Get
    End Property
End Class
End Namespace
