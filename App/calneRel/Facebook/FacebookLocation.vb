' Describes a place a live video can be posted to, holding its id, display name, access token and
' a type string that IsPage and IsTimeline compare against exactly. It is built either from an XML
' node, whose child elements are read directly with no prefix, or from explicit values as a
' timeline.
Imports System.Xml

Namespace calneRel.Facebook
Public Class FacebookLocation

    Private m_token As String
    Private m_displayName As String
    Private m_id As String
    Private m_admin As Boolean = True
    Private m_type As String = ""

    Public Sub New(x As XmlNode, type As String)
        Dim n As XmlNode
        n = x.SelectSingleNode("access_token")
        If Not n Is Nothing Then m_token = n.InnerText
        n = x.SelectSingleNode("id")
        If Not n Is Nothing Then m_id = n.InnerText
        n = x.SelectSingleNode("name")
        ' The display name is the type plus the name, so type "Page" and name "News" give "Page:
        ' News".
        If Not n Is Nothing Then m_displayName = type & ": " & n.InnerText
        n = x.SelectSingleNode("administrator")
        If Not n Is Nothing Then
            ' A missing element keeps the default True, but text that TryParse rejects, such as
            ' "1", sets m_admin to False.
            Boolean.TryParse(n.InnerText, m_admin)
        End If
        m_type = type
    End Sub

    Public Sub New(token As String, id As String, displayName As String)
        m_token = token
        m_displayName = displayName
        m_id = id
        ' The display name is used as given, with no type prefix.
        m_type = "Timeline"
    End Sub

    Public ReadOnly Property IsPage As Boolean
        Get
            If m_type = "Page" Then Return True
            Return False
        End Get
    End Property

    Public ReadOnly Property IsTimeline As Boolean
        Get
            If m_type = "Timeline" Then Return True
            Return False
        End Get
    End Property

    Public ReadOnly Property DisplayName As String
        Get
            Return m_displayName
        End Get
    End Property

    Public ReadOnly Property ID As String
        Get
            Return m_id
        End Get
    End Property

    Public ReadOnly Property Token As String
        Get
            Return m_token
        End Get
    End Property

    Public Sub SetToken(tk As String)
        m_token = tk
    End Sub

    Public ReadOnly Property Administrator As Boolean
        Get
            Return m_admin
        End Get
    End Property


End Class
End Namespace
