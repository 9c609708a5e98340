' Connects YouTube to the stream-service framework. It signs in through AuthTokens, keeps the
' chosen title, privacy and target broadcast, and on Start fills the ChannelRequest with the RTMP
' address and stream key of either a newly created broadcast or a preselected one. Tokens and
' settings round-trip through the State property as a small XML document written by SaveSettings
' and read by LoadSettings. Every API call builds a fresh YouTubeApiClient from the current access
' token, and only after CheckSignedIn succeeds. A broadcast that Start creates is remembered in
' autoBroadcastId and ended the next time OnActiveChanged reports activation.
Imports System.Xml
Class YouTubeStreamService
    Inherits StreamServiceBase
    ''' <summary>
    ''' Holds the refresh and access tokens and is built once in the constructor with the port from
    ''' GetPort.
    ''' </summary>
    Private ReadOnly auth As AuthTokens
    Private api As YouTubeApiClient
    Private title As String
    Private privacyStatus As calneRel.YouTube.YTPrivacyStatus
    ''' <summary>
    ''' Broadcast picked in the settings dialog. Empty means Start creates a new broadcast and
    ''' stream.
    ''' </summary>
    Private broadcastId As String
    ''' <summary>
    ''' Id of the broadcast that Start created, cleared once OnActiveChanged has tried to end it.
    ''' </summary>
    Private autoBroadcastId As String

    Sub New(node As XmlNode)
        MyBase.New(node)
        ' GetPort runs after the base constructor, so AppState.WebServer is read only at
        ' construction time.
        auth = New AuthTokens(GetPort())
    End Sub
    ''' <summary>
    ''' Writes the tokens, the expiry and the settings as children of a root element named xml. The
    ''' expiry uses the sortable s format with AppHost.FormatProvider, the same provider
    ''' LoadSettings parses it with.
    ''' </summary>
    Private Function SaveSettings() As String
        Dim xmlDoc As New XmlDocument
        Dim node As XmlNode = xmlDoc.CreateElement("xml")

        Dim cnode As XmlNode = xmlDoc.CreateElement("refresh_token")
        cnode.InnerText = auth.RefreshToken
        node.AppendChild(cnode)

        cnode = xmlDoc.CreateElement("token")
        cnode.InnerText = auth.AccessToken
        node.AppendChild(cnode)

        cnode = xmlDoc.CreateElement("tokenExpires")
        cnode.InnerText = auth.ExpiresAt.ToString("s", AppHost.FormatProvider)
        node.AppendChild(cnode)

        cnode = xmlDoc.CreateElement("autoBroadcastId")
        cnode.InnerText = autoBroadcastId
        node.AppendChild(cnode)


        cnode = xmlDoc.CreateElement("broadcastId")
        cnode.InnerText = broadcastId
        node.AppendChild(cnode)

        cnode = xmlDoc.CreateElement("title")
        cnode.InnerText = title
        node.AppendChild(cnode)

        cnode = xmlDoc.CreateElement("privacy")
        cnode.InnerText = privacyStatus.ToString
        node.AppendChild(cnode)

        xmlDoc.AppendChild(node)
        Return xmlDoc.OuterXml
    End Function
    ''' <summary>
    ''' Every field and the auth tokens are reset first, so an empty or null string leaves a
    ''' signed-out service with public privacy and no target broadcast. Each element is found with a
    ''' //name search, and a missing element keeps its default. Malformed XML makes LoadXml throw
    ''' after the reset.
    ''' </summary>
    Private Sub LoadSettings(xmlContent As String)

        title = ""
        privacyStatus = calneRel.YouTube.YTPrivacyStatus.public
        broadcastId = ""
        autoBroadcastId = ""

        auth.Reset()
        If Not String.IsNullOrEmpty(xmlContent) Then
            Dim xmlDoc As New XmlDocument
            xmlDoc.LoadXml(xmlContent)
            Dim node As XmlNode
            node = xmlDoc.SelectSingleNode("//refresh_token")
            If node IsNot Nothing Then
                auth.SetRefreshToken(node.InnerText)
            End If
            node = xmlDoc.SelectSingleNode("//title")
            If node IsNot Nothing Then
                title = node.InnerText
            End If
            node = xmlDoc.SelectSingleNode("//privacy")
            If node IsNot Nothing Then
                ' An exact, case-sensitive name match, so an unknown value keeps public.
                For Each priv As calneRel.YouTube.YTPrivacyStatus In [Enum].GetValues(GetType(calneRel.YouTube.YTPrivacyStatus))
                    If priv.ToString = node.InnerText Then
                        privacyStatus = priv
                    End If
                Next
            End If
            node = xmlDoc.SelectSingleNode("//broadcastId")
            If node IsNot Nothing Then
                broadcastId = node.InnerText
            End If
            node = xmlDoc.SelectSingleNode("//autoBroadcastId")
            If node IsNot Nothing Then
                autoBroadcastId = node.InnerText
            End If

            ' The token and expiry are restored only when auth.RefreshToken is non-empty after loading. A
            ' missing or unparsable expiry passes a default Date.
            If Not String.IsNullOrEmpty(auth.RefreshToken) Then
                node = xmlDoc.SelectSingleNode("//token")
                Dim token As String = ""
                Dim expiration As New Date
                If node IsNot Nothing Then
                    token = node.InnerText
                End If
                node = xmlDoc.SelectSingleNode("//tokenExpires")
                If node IsNot Nothing Then
                    Date.TryParse(node.InnerText, AppHost.FormatProvider, Globalization.DateTimeStyles.None, expiration)
                End If
                auth.SetAccessToken(token, expiration)
            End If
        End If
    End Sub

    Public Sub Authorize()
        ' The email scope is requested along with the YouTube scope because GetAccount reads the
        ' email from the token info endpoint.
        auth.SignIn("email https://www.googleapis.com/auth/youtube")

    End Sub
    Public Sub SignOut()
        auth.SignOut()
    End Sub
    ''' <summary>
    ''' Shows up to 10 broadcasts of every status, leaving out completed ones, and preselects the
    ''' one whose id matches the saved broadcastId. When the user is not signed in, the box stays
    ''' empty.
    ''' </summary>
    Public Sub LoadBroadcasts(cb As ComboBox)
        cb.Items.Clear()
        cb.BeginUpdate()
        If auth.CheckSignedIn() Then
            Dim personalApi As New YouTubeApiClient(auth.AccessToken)
            Dim broadcasts As calneRel.YouTube.YouTubeBroadcast() = personalApi.ListBroadcasts(calneRel.YouTube.YTBroadcastStatus.all, 10)
            For Each br As calneRel.YouTube.YouTubeBroadcast In broadcasts
                If br.LiveCycleStatus <> calneRel.YouTube.YTLifeCycleStatus.complete Then
                    cb.Items.Add(br)
                    If br.BroadcastId = broadcastId Then
                        cb.SelectedItem = br
                    End If
                End If
            Next
        End If
        cb.EndUpdate()
    End Sub
    Public Sub FillPrivacyList(cb As ComboBox)
        ' Fills the box from the enum type and selects the current privacy value.
        BrowserLauncher.FillEnumComboBox(cb, Me.privacyStatus, CInt(Me.privacyStatus))
    End Sub
    ''' <summary>
    ''' Returns an empty string when the user is not signed in.
    ''' </summary>
    Public Function GetAccount() As String
        If auth.CheckSignedIn() Then
            Dim personalApi As New YouTubeApiClient(auth.AccessToken)
            Return personalApi.GetAccountEmail
        End If
        Return ""
    End Function
    Private Function GetPort() As Integer

        ' Port passed to AuthTokens; 8088 is used when AppState.WebServer is Nothing.
        Return If(AppState.WebServer IsNot Nothing, AppState.WebServer.Port, 8088)
    End Function
    ''' <summary>
    ''' Only activation does anything. It records the channel and, if Start created a broadcast,
    ''' moves that broadcast to complete. Errors are logged rather than raised. autoBroadcastId is
    ''' cleared in every case, including when the user is not signed in, so the end call is never
    ''' repeated.
    ''' </summary>
    Public Overrides Sub OnActiveChanged(request As ChannelRequest, active As Boolean)
        If active Then
            Me.ActiveChannel = request.Channel
            If Not String.IsNullOrEmpty(autoBroadcastId) Then
                Try
                    If auth.CheckSignedIn() Then
                        Dim personalApi As New YouTubeApiClient(auth.AccessToken)
                        personalApi.EndBroadcast(autoBroadcastId)
                    End If
                Catch ex As Exception
                    Logger.WriteLine("YouTube.StopStream", ex.ToString())
                End Try
                autoBroadcastId = ""
                request.Channel = Me.ActiveChannel
            End If
        End If
    End Sub
    ''' <summary>
    ''' name and value are not read. Fields change only when the dialog returns OK. Both the
    ''' Automatic choice and an Event choice with nothing selected clear broadcastId, which makes
    ''' Start create a new broadcast. Whatever the dialog result, the method returns a channels
    ''' document with one channel named Stream Now.
    ''' </summary>
    Public Overrides Function Configure(name As String, value As String) As String
        Using frmYouTubeSettings As New calneRel.frmYouTubeSettings
            frmYouTubeSettings._youTubeClient = Me
            Me.FillPrivacyList(frmYouTubeSettings.PrivacyComboBox)
            frmYouTubeSettings.TitleTextBox.Text = Me.title
            If String.IsNullOrEmpty(Me.broadcastId) Then
                frmYouTubeSettings.AutomaticRadio.Checked = True
            Else
                frmYouTubeSettings.EventRadio.Checked = True
            End If
            If frmYouTubeSettings.ShowDialog = Windows.Forms.DialogResult.OK Then
                Me.title = frmYouTubeSettings.TitleTextBox.Text
                Me.privacyStatus = CType(BrowserLauncher.GetSelectedEnum(frmYouTubeSettings.PrivacyComboBox, Me.privacyStatus), calneRel.YouTube.YTPrivacyStatus)
                If frmYouTubeSettings.EventRadio.Checked Then
                    Dim br As calneRel.YouTube.YouTubeBroadcast = frmYouTubeSettings.EventsComboBox.SelectedItem
                    If br IsNot Nothing Then
                        Me.broadcastId = br.BroadcastId
                    Else
                        Me.broadcastId = ""
                    End If
                Else
                    Me.broadcastId = ""

                End If

            End If
        End Using

        Dim result As New XmlDocument
        Dim Node As XmlNode = result.CreateElement("channels")
        Dim cnode As XmlNode
        Dim channel As XmlNode = result.CreateElement("channel")
        Dim attr As XmlNode = result.CreateAttribute("name")
        attr.InnerText = "Stream Now"
        channel.Attributes.Append(attr)

        cnode = result.CreateElement("rtmp")
        cnode.InnerText = "rtmp://placeholder.example.com"
        channel.AppendChild(cnode)

        cnode = result.CreateElement("stream")
        cnode.InnerText = ""
        channel.AppendChild(cnode)

        Node.AppendChild(channel)
        result.AppendChild(Node)
        Return result.OuterXml
    End Function
    ''' <summary>
    ''' When not signed in, this throws. With no broadcastId, a title is required and a broadcast
    ''' and stream are created starting now, with local time converted to UTC in CreateBroadcast;
    ''' the new id is kept so it can be ended later. With a broadcastId, the broadcast must exist,
    ''' be bound to a stream and not be complete, and the bound stream supplies the address and key.
    ''' Returns True whenever it does not throw.
    ''' </summary>
    Public Overrides Function Start(e As ChannelRequest) As Boolean
        Me.ActiveChannel = e.Channel
        If auth.CheckSignedIn() Then
            Dim personalApi As New YouTubeApiClient(auth.AccessToken)
            Dim event_ As calneRel.YouTube.YouTubeBroadcastAndStream
            If String.IsNullOrEmpty(broadcastId) Then
                If String.IsNullOrEmpty(title) Then
                    Throw New calneRel.YouTube.YouTubeException("Please configure a stream title by clicking YouTube settings.")
                End If
                event_ = personalApi.CreateBroadcastAndStream(title, Now, Me.privacyStatus)
                If event_ IsNot Nothing Then
                    e.RtmpAddress = event_.Stream.IngestionAddress
                    e.StreamKey = event_.Stream.StreamName
                    autoBroadcastId = event_.Broadcast.BroadcastId
                    e.Channel = Me.ActiveChannel
                Else
                    Throw New calneRel.YouTube.YouTubeException("Could not create a stream on YouTube, check to make sure your account is enabled for streaming.")
                End If
            Else
                Dim event_book_ As calneRel.YouTube.YouTubeBroadcast = personalApi.GetBroadcast(broadcastId)
                If event_book_ Is Nothing Then
                    Throw New calneRel.YouTube.YouTubeException("Could not find event, click YouTube Settings to select an event to stream to.")
                End If
                If String.IsNullOrEmpty(event_book_.BoundStreamId) Then
                    Throw New calneRel.YouTube.YouTubeException("YouTube Event is not properly configured, please create a new event on the YouTube web site.")
                End If
                If event_book_.LiveCycleStatus = calneRel.YouTube.YTLifeCycleStatus.complete Then
                    Throw New calneRel.YouTube.YouTubeException("The selected Event is completed. Select a new event from YouTube settings.")
                End If
                ' The stream is looked up by the id bound to the broadcast, not by any stored
                ' stream id.
                Dim stream As calneRel.YouTube.YouTubeStream = personalApi.GetStream(event_book_.BoundStreamId)
                e.RtmpAddress = stream.IngestionAddress
                e.StreamKey = stream.StreamName
                e.Channel = Me.ActiveChannel
            End If
        Else
            Throw New calneRel.YouTube.YouTubeException("Please configure the stream first by clicking YouTube Settings.")
        End If
        Return True

    End Function

    Public Overrides ReadOnly Property CanStart As Boolean
        Get
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Reading serializes the current tokens and settings. Assigning replaces all of them,
    ''' including the sign-in state.
    ''' </summary>
    Public Overrides Property State As String
        Get

            Return SaveSettings()
        End Get
        Set(value As String)
            LoadSettings(value)
        End Set
    End Property
    Public Overrides ReadOnly Property Info As ProviderSettings
        Get
            ' Starts from the base provider settings, so only the fields assigned below differ
            ' from the base.
            Dim settings As ProviderSettings = MyBase.Info
            settings.d = False
            settings.e = False
            settings.h = False
            settings.Caption = "YouTube Settings"
            settings.i = False
            Return settings
        End Get
    End Property
End Class
