Imports System.Xml

Namespace calneRel.Facebook
''' <summary>
''' The ingest address and stream key of a live video. They are read from the url and stream nodes
''' that FacebookLiveVideo.ToXML writes, or else split from the service's stream_url (or
''' secure_stream_url when secure) at its last "/": "rtmps://host:443/rtmp/KEY" gives URL
''' "rtmps://host:443/rtmp/" and Stream "KEY".
''' </summary>
Public Class FacebookLiveStream

    Private m_url As String
    Private m_stream As String

    Public Sub New(x As XmlNode, secure As Boolean, prefix As String)
        Dim n As XmlNode = x.SelectSingleNode(prefix & "url")
        Dim s As XmlNode = x.SelectSingleNode(prefix & "stream")
        If n IsNot Nothing AndAlso s IsNot Nothing Then
            m_url = n.InnerText
            m_stream = s.InnerText
            Return
        End If
        n = x.SelectSingleNode(prefix & If(secure, "secure_stream_url", "stream_url"))
        If n IsNot Nothing Then
            Dim i As Integer = n.InnerText.LastIndexOf("/"c)
            m_url = n.InnerText.Substring(0, i + 1)
            m_stream = n.InnerText.Substring(i + 1)
        End If
    End Sub

    Public ReadOnly Property URL As String
        Get
            Return m_url
        End Get
    End Property

    Public ReadOnly Property Stream As String
        Get
            Return m_stream
        End Get
    End Property

End Class
End Namespace
