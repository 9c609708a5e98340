' Models a live video, built either locally from a title and description or from an XML node
' produced by FBJSON.ConvertToXML, whose elements sit under a prefix that defaults to "root/". The
' status drives FriendlyStatus, IsReadyToStream, IsUnpublished and IsDeleteSupported;
' IsDeleteSupported also needs a Location whose type is a page. Location and Privacy are never
' read from XML, so they must be assigned through their properties before ToXML can write them.
' ToXML writes the settable fields as child elements of a node the caller supplies.
Imports System.Xml

Namespace calneRel.Facebook
Public Class FacebookLiveVideo

    Private m_id As String
    Private m_title As String
    Private m_description As String
    Private m_permalink_url As String
    Private m_status As String
    Private m_stream As FacebookLiveStream

    Private m_location As FacebookLocation
    Private m_privacy As FacebookPrivacy
    Private m_continuous As Boolean = False
    Private m_autoendstream As Boolean = True
    Private m_spherical As Boolean = False
    Private m_secure As Boolean = True
    Private m_planned As DateTime
    Private m_plannedValid As Boolean

    Public Sub New(title As String, description As String)
        m_title = title
        m_description = description
    End Sub

    ''' <summary>
    ''' Each field is read from the prefix plus its element name, and a missing element leaves that
    ''' field Nothing rather than failing.
    ''' </summary>
    Public Sub New(x As XmlNode, Optional prefix As String = "root/")

        Dim n As XmlNode

        n = x.SelectSingleNode(prefix & "id")
        If Not n Is Nothing Then m_id = n.InnerText

        n = x.SelectSingleNode(prefix & "title")
        If Not n Is Nothing Then m_title = n.InnerText

        n = x.SelectSingleNode(prefix & "description")
        If Not n Is Nothing Then m_description = n.InnerText

        n = x.SelectSingleNode(prefix & "permalink_url")
        If Not n Is Nothing Then m_permalink_url = n.InnerText

        n = x.SelectSingleNode(prefix & "status")
        If Not n Is Nothing Then m_status = n.InnerText

        ' Only a value that is present, non-empty and accepted by DateTime.TryParse sets
        ' m_plannedValid. Otherwise PlannedStartTime stays at DateTime's default value and
        ' PlannedStartTimeEnabled is False.
        n = x.SelectSingleNode(prefix & "planned_start_time")
        If Not n Is Nothing AndAlso Not String.IsNullOrEmpty(n.InnerText) Then
            If DateTime.TryParse(n.InnerText, m_planned) Then
                m_plannedValid = True
            End If
        End If

        ' The stream is parsed from the same node and prefix as the video's own fields.
        m_stream = New FacebookLiveStream(x, True, prefix)
    End Sub

    ''' <summary>
    ''' Refreshes only the status, title, description and permalink from another instance. The ID,
    ''' stream, location, privacy and flags keep their values, and passing Nothing changes nothing.
    ''' </summary>
    Public Sub Update(v As FacebookLiveVideo)
        If v IsNot Nothing Then
            m_status = v.Status
            m_title = v.Title
            m_description = v.Description
            m_permalink_url = v.PermalinkURL
        End If
    End Sub

    Public ReadOnly Property ID As String
        Get
            Return m_id
        End Get
    End Property

    Public ReadOnly Property Title As String
        Get
            Return m_title
        End Get
    End Property

    Public ReadOnly Property Description As String
        Get
            Return m_description
        End Get
    End Property

    Public ReadOnly Property PermalinkURL As String
        Get
            Return m_permalink_url
        End Get
    End Property

    Public ReadOnly Property Status As String
        Get
            Return m_status
        End Get
    End Property

    ''' <summary>
    ''' For example, "SCHEDULED_LIVE" gives "Ready to stream", "VOD" is returned as it is, and a
    ''' missing status gives "Unknown".
    ''' </summary>
    Public ReadOnly Property FriendlyStatus As String
        Get
            If m_status IsNot Nothing Then
                If IsReadyToStream Then
                    Return "Ready to stream"
                Else
                    Return m_status
                End If
            End If
            Return "Unknown"
        End Get
    End Property

    Public ReadOnly Property PlannedStartTimeEnabled As Boolean
        Get
            Return m_plannedValid
        End Get
    End Property

    Public ReadOnly Property PlannedStartTime As DateTime
        Get
            Return m_planned
        End Get
    End Property

    Public ReadOnly Property IsReadyToStream As Boolean
        Get
            If m_status IsNot Nothing Then
                ' The listed cases have empty bodies and fall out of the Select to reach Return
                ' True; only Case Else returns False, so adding a ready status means adding
                ' another empty Case.
                Select Case m_status

                    Case "LIVE"

                    Case "UNPUBLISHED"

                    Case "LIVE_NOW"

                    Case "SCHEDULED_LIVE"

                    Case "SCHEDULED_UNPUBLISHED"

                    Case Else
                        Return False

                End Select
                Return True
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property IsDeleteSupported As Boolean
        Get
            ' All three conditions must hold: the status is unpublished, a location is set, and
            ' that location's type is exactly "Page".
            If IsUnpublished AndAlso m_location IsNot Nothing AndAlso m_location.IsPage Then
                Return True
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property IsUnpublished As Boolean
        Get
            ' This is a substring test, so both "UNPUBLISHED" and "SCHEDULED_UNPUBLISHED" count.
            If m_status IsNot Nothing AndAlso m_status.Contains("UNPUBLISHED") Then
                Return True
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property Stream As FacebookLiveStream
        Get
            Return m_stream
        End Get
    End Property

    Public Property Location As FacebookLocation
        Get
            Return m_location
        End Get
        Set(value As FacebookLocation)
            m_location = value
        End Set
    End Property

    Public Property Privacy As FacebookPrivacy
        Get
            Return m_privacy
        End Get
        Set(value As FacebookPrivacy)
            m_privacy = value
        End Set
    End Property


    Public Property Continuous As Boolean
        Get
            Return False
        End Get
        Set(value As Boolean)
            m_continuous = False
        End Set
    End Property

    Public Property AutoEndStream As Boolean
        Get
            Return m_autoendstream
        End Get
        Set(value As Boolean)
            m_autoendstream = value
        End Set
    End Property

    Public Property Spherical As Boolean
        Get
            Return m_spherical
        End Get
        Set(value As Boolean)
            m_spherical = value
        End Set
    End Property

    Public Property Secure As Boolean
        Get
            Return m_secure
        End Get
        Set(value As Boolean)
            m_secure = value
        End Set
    End Property


    ''' <summary>
    ''' n must sit inside a document, because new elements are created from its OwnerDocument, and
    ''' an XmlDocument passed itself has no owner document. Elements are appended in a fixed order
    ''' after any children n already has.
    ''' </summary>
    Public Sub ToXML(n As XmlNode)
        Dim work As FacebookLocation
        Dim work3 As FacebookPrivacy
        Dim work2 As FacebookLiveStream
        Dim n2 As XmlNode
        Dim doc As XmlDocument = n.OwnerDocument
        ' id, title and description are always written, as empty elements when their values are
        ' Nothing.
        n2 = doc.CreateElement("id")
        n2.InnerText = ID
        n.AppendChild(n2)
        n2 = doc.CreateElement("title")
        n2.InnerText = Title
        n.AppendChild(n2)
        n2 = doc.CreateElement("description")
        n2.InnerText = Description
        n.AppendChild(n2)

        work = Location
        If Not work Is Nothing Then
            n2 = doc.CreateElement("location_id")
            n2.InnerText = work.ID
            n.AppendChild(n2)
        End If

        work2 = Stream
        If Not work2 Is Nothing Then
            n2 = doc.CreateElement("url")
            n2.InnerText = work2.URL 'just dupe, required by it
            n.AppendChild(n2)
            n2 = doc.CreateElement("stream")
            n2.InnerText = work2.Stream
            n.AppendChild(n2)
        End If

        work3 = Privacy
        If Not work3 Is Nothing Then
            n2 = doc.CreateElement("privacy")
            n2.InnerText = work3.Value
            n.AppendChild(n2)
        End If

        If Continuous Then
            n2 = doc.CreateElement("continuous")
            n2.InnerText = "true"
            n.AppendChild(n2)
        End If

        ' Boolean settings are written as "true" only when set, and false ones are left out
        ' entirely. With the defaults, autoendstream and secure appear and spherical does not.
        If AutoEndStream Then
            n2 = doc.CreateElement("autoendstream")
            n2.InnerText = "true"
            n.AppendChild(n2)
        End If

        If Spherical Then
            n2 = doc.CreateElement("spherical")
            n2.InnerText = "true"
            n.AppendChild(n2)
        End If

        If Secure Then
            n2 = doc.CreateElement("secure")
            n2.InnerText = "true"
            n.AppendChild(n2)
        End If

    End Sub


End Class
End Namespace
