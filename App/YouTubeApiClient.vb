' Calls the YouTube live-streaming REST endpoints with a bearer token and returns the results as
' typed broadcast, stream and chat objects. Every request goes through PostToYouTube or
' GetFromYouTube. These move the address onto BaseAddress, send JSON, and turn the JSON reply into
' an XmlDocument through JsonXmlConverter. The public methods then query that XML with XPath and
' build objects through ParseBroadcast and ParseStream. CreateBroadcastAndStream makes three calls
' in a fixed order: create the stream, create the broadcast, then bind the broadcast to the stream
' by their ids. The only state is the token passed to the constructor and the shared BaseAddress.
Imports calneRel.YouTube
Imports System.Dynamic
Imports System.Net
Imports System.IO
Imports System.Xml
Imports System.Web
Imports System.ServiceModel.Web
Imports System.Text
Friend Class YouTubeApiClient
    ''' <summary>
    ''' Scheme and host the calls go to; the addresses below keep their path and query.
    ''' </summary>
    Friend Shared BaseAddress As String = AppHost.ServiceAddress("YouTube", "https://www.googleapis.com")
    ''' <summary>
    ''' Sent in the Authorization header of every request and fixed for the client's lifetime, so a
    ''' refreshed access token needs a new client.
    ''' </summary>
    Private ReadOnly token As String
    Sub New(token As String)
        Me.token = token
    End Sub
    Private Function PostToYouTube(url As String, add As String) As XmlDocument
        url = BaseAddress & New Uri(url).PathAndQuery
        Try

            Dim req As WebClient = New WebClient()
            req.Encoding = System.Text.Encoding.UTF8
            req.Headers("Authorization") = "Bearer " + token
            req.Headers("Accept") = "application/json"
            req.Headers("Content-Type") = "application/json"
            ' The bind and transition calls pass an empty string, which posts a zero-byte body.
            Dim data As Byte() = System.Text.Encoding.UTF8.GetBytes(add)
            ' UploadData sends a POST. The UTF-8 reply is converted to XML, so callers read fields
            ' as XML paths such as root/items/item.
            Dim result As Byte() = req.UploadData(url, data)
            Return JsonXmlConverter.ConvertToXML(System.Text.Encoding.UTF8.GetString(result))
        Catch ex As WebException
            ' A failure with no HTTP response, such as a timeout, leaves httpResponse as Nothing
            ' and the original WebException is rethrown. When the server sent an error body, its
            ' text is raised as YouTubeJSONException, so callers see the API's own error message.
            ' An empty body also falls through to the rethrow.
            Dim httpResponse As HttpWebResponse = DirectCast(ex.Response, HttpWebResponse)
            If httpResponse IsNot Nothing Then
                Using streamReader As New StreamReader(httpResponse.GetResponseStream())
                    Dim response As String = streamReader.ReadToEnd()
                    If Not String.IsNullOrEmpty(response) Then
                        Throw New YouTubeJSONException(response)
                    End If
                End Using
            End If
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Same flow as PostToYouTube, but it sends a GET through DownloadData with no body, and errors
    ''' are handled the same way.
    ''' </summary>
    Private Function GetFromYouTube(url As String) As XmlDocument
        url = BaseAddress & New Uri(url).PathAndQuery
        Try

            Dim req As WebClient = New WebClient()
            req.Encoding = System.Text.Encoding.UTF8
            req.Headers("Authorization") = "Bearer " + token
            req.Headers("Accept") = "application/json"
            req.Headers("Content-Type") = "application/json"
            Dim result As Byte() = req.DownloadData(url)
            Return JsonXmlConverter.ConvertToXML(System.Text.Encoding.UTF8.GetString(result))
        Catch ex As WebException
            Dim httpResponse As HttpWebResponse = DirectCast(ex.Response, HttpWebResponse)
            If httpResponse IsNot Nothing Then
                Using streamReader As New StreamReader(httpResponse.GetResponseStream())
                    Dim response As String = streamReader.ReadToEnd()
                    If Not String.IsNullOrEmpty(response) Then
                        Throw New YouTubeJSONException(response)
                    End If
                End Using
            End If
            Throw ex
        End Try
    End Function
    Private Shared Function JsonEscape(value As String) As String
        If value Is Nothing Then Return ""
        Dim sb As New StringBuilder
        For Each c As Char In value.Replace("\", "\\").Replace("""", "\""")
            If AscW(c) < 32 Then
                sb.Append("\u" & AscW(c).ToString("x4"))
            Else
                sb.Append(c)
            End If
        Next
        Return sb.ToString()
    End Function
    Private Function CreateBroadcast(title As String, startTime As Date, privacyStatus As YTPrivacyStatus) As XmlDocument
        Dim url As String = "https://www.googleapis.com/youtube/v3/liveBroadcasts?part=snippet%2CcontentDetails%2Cstatus"
        Dim sb As New StringBuilder
        Dim t As Date
        ' A Kind of Unspecified is treated as local time. For example, a local 14:30:00 in a UTC+2
        ' zone is written as its date followed by T12:30:00Z.
        t = startTime.ToUniversalTime()
        Dim ts As String = t.ToString("s", System.Globalization.CultureInfo.InvariantCulture) + "Z"
        ' The JSON is built by hand. Only the title goes through JsonEscape. The privacy value is
        ' the enum member's name unchanged, so the member names must equal the API's strings,
        ' which ParseBroadcast also relies on when reading them back.
        sb.AppendLine("{")
        sb.AppendLine("""snippet"": {")
        sb.AppendLine(" ""title"": """ + JsonEscape(title) + """,")
        sb.AppendLine(" ""scheduledStartTime"": """ + ts + """")
        sb.AppendLine("},")
        sb.AppendLine("""contentDetails"": {")
        sb.AppendLine(" ""enableAutoStart"": true")
        sb.AppendLine("},")
        sb.AppendLine("""status"": {")
        sb.AppendLine(" ""privacyStatus"": """ + privacyStatus.ToString + """")
        sb.AppendLine("}")
        sb.AppendLine("}")
        Return PostToYouTube(url, sb.ToString())

    End Function
    Private Function CreateStream(title As String) As XmlDocument

        ' Asks for RTMP ingestion with variable frame rate and resolution. The reply's
        ' cdn/ingestionInfo holds the address and stream name that ParseStream requires.
        Dim url As String = "https://www.googleapis.com/youtube/v3/liveStreams?part=snippet%2Ccdn"
        Dim sb As New StringBuilder
        sb.AppendLine("{")
        sb.AppendLine("""snippet"": {")
        sb.AppendLine(" ""title"": """ + JsonEscape(title) + """")
        sb.AppendLine("},")
        sb.AppendLine("""cdn"": {")
        sb.AppendLine(" ""frameRate"": ""variable"",")
        sb.AppendLine(" ""ingestionType"": ""rtmp"",")
        sb.AppendLine(" ""resolution"": ""variable""")
        sb.AppendLine("}")
        sb.AppendLine("}")
        Return PostToYouTube(url, sb.ToString())

    End Function
    Private Function UpdateBroadcast(broadcastID As String, streamId As String) As XmlDocument
        ' The ids are concatenated without URL encoding, so they must already be URL-safe.
        ' CreateBroadcastAndStream ignores the returned document.
        Dim url As String = "https://www.googleapis.com/youtube/v3/liveBroadcasts/bind?id=" + broadcastID + "&streamId=" + streamId
        Return PostToYouTube(url, "")
    End Function
    Private Function GetBroadcasts(bstatus As YTBroadcastStatus, maxCount As Integer) As XmlDocument
        ' maxCount is appended as its decimal text and the status as its enum name.
        Dim url As String = "https://www.googleapis.com/youtube/v3/liveBroadcasts?maxResults=" & maxCount & "&broadcastStatus=" + bstatus.ToString + "&part=id%2Csnippet%2CcontentDetails%2Cstatus"
        Return GetFromYouTube(url)
    End Function
    Private Function GetBroadcastXml(broadcastId As String) As XmlDocument
        Dim url As String = "https://www.googleapis.com/youtube/v3/liveBroadcasts?id=" + broadcastId + "&part=id%2Csnippet%2CcontentDetails%2Cstatus"
        Return GetFromYouTube(url)
    End Function
    Private Function GetStreamXml(streamId As String) As XmlDocument
        Dim url As String = "https://www.googleapis.com/youtube/v3/liveStreams?id=" + streamId + "&part=id%2Csnippet%2Ccdn"
        Return GetFromYouTube(url)
    End Function
    Private Function GetChats(liveChatId As String) As XmlDocument
        Dim url As String = "https://www.googleapis.com/youtube/v3/liveChat/messages?liveChatId=" & liveChatId & "&part=id%2Csnippet%2CauthorDetails"
        Return GetFromYouTube(url)
    End Function
    Public Function GetLiveChatMessages(liveChatId As String) As YouTubeLiveChatMessage()
        Dim values As New List(Of YouTubeLiveChatMessage)
        Dim xmlDoc As XmlDocument = GetChats(liveChatId)
        ' Only item elements directly under root/items become messages, so a reply with no items
        ' gives an empty array.
        For Each chatMessage As XmlNode In xmlDoc.SelectNodes("root/items/item")
            values.Add(New YouTubeLiveChatMessage(chatMessage))
        Next
        Return values.ToArray
    End Function
    Public Function ListBroadcasts(bstatus As YTBroadcastStatus, maxCount As Integer) As YouTubeBroadcast()
        Dim values As New List(Of YouTubeBroadcast)
        Dim xmlDoc As XmlDocument = GetBroadcasts(bstatus, maxCount)
        ' Each item must carry an id, a title, a privacyStatus and a lifeCycleStatus, otherwise
        ' ParseBroadcast throws and the whole listing fails.
        For Each xmlnode As XmlNode In xmlDoc.SelectNodes("//item")
            Dim value As YouTubeBroadcast = ParseBroadcast(xmlnode)
            values.Add(value)
        Next
        Return values.ToArray
    End Function
    Public Function GetStream(streamId As String) As YouTubeStream
        Dim xmlDoc As XmlDocument = GetStreamXml(streamId)
        ' Returns the first item only, or Nothing when the reply has no items, for example for an
        ' unknown id.
        For Each stream As XmlNode In xmlDoc.SelectNodes("//item")
            Return ParseStream(stream)
        Next
        Return Nothing
    End Function
    Public Function GetBroadcast(broadcastId As String) As YouTubeBroadcast
        Dim xmlDoc As XmlDocument = GetBroadcastXml(broadcastId)
        ' Returns the first matching broadcast, or Nothing when no item comes back.
        For Each broadcast As XmlNode In xmlDoc.SelectNodes("//item")
            Return ParseBroadcast(broadcast)
        Next
        Return Nothing
    End Function
    Public Function GetAccountEmail() As String
        ' This path is also moved onto BaseAddress by GetFromYouTube. The method returns an empty
        ' string when the reply has no email element.
        Dim url As String = "https://www.googleapis.com/oauth2/v3/tokeninfo"
        Dim result As XmlDocument = GetFromYouTube(url)
        If result IsNot Nothing Then
            Dim node As XmlNode = result.SelectSingleNode("//email")
            If node IsNot Nothing Then
                Return node.InnerText
            End If
        End If
        Return ""
    End Function
    ''' <summary>
    ''' The id, title, privacyStatus and lifeCycleStatus are required and raise YouTubeException
    ''' when missing, checked in that order. The start time, chat id and bound stream id are
    ''' optional and keep their defaults.
    ''' </summary>
    Private Function ParseBroadcast(xmlnode As XmlNode) As YouTubeBroadcast
        Dim value As New YouTubeBroadcast
        Dim node As XmlNode = xmlnode.SelectSingleNode("id")
        If node Is Nothing Then
            Throw New YouTubeException("Could not find id.")
        End If
        value.BroadcastId = node.InnerText
        node = xmlnode.SelectSingleNode("snippet/title")
        If node Is Nothing Then
            Throw New YouTubeException("Could not find title.")
        End If
        value.Title = node.InnerText
        node = xmlnode.SelectSingleNode("snippet/scheduledStartTime")
        If node IsNot Nothing Then
            ' A failed parse stores the default Date in StartTime.
            Date.TryParse(node.InnerText, value.StartTime)
        End If
        node = xmlnode.SelectSingleNode("snippet/liveChatId")
        If node IsNot Nothing Then
            value.LiveChatId = node.InnerText
        End If


        node = xmlnode.SelectSingleNode("status/privacyStatus")
        If node Is Nothing Then
            Throw New YouTubeException("Could not find privacyStatus")
        End If
        ' The text is compared with each member name exactly, including case. A value that matches
        ' none leaves PrivacyStatus at the enum's default.
        For Each priv As YTPrivacyStatus In [Enum].GetValues(GetType(YTPrivacyStatus))
            If priv.ToString = node.InnerText Then
                value.PrivacyStatus = priv
            End If
        Next

        node = xmlnode.SelectSingleNode("status/lifeCycleStatus")
        If node Is Nothing Then
            Throw New YouTubeException("Could not find lifeCycleStatus")
        End If
        ' Same exact-name match as privacy, and an unrecognised status leaves LiveCycleStatus at
        ' its default.
        For Each stat As YTLifeCycleStatus In [Enum].GetValues(GetType(YTLifeCycleStatus))
            If stat.ToString = node.InnerText Then
                value.LiveCycleStatus = stat
            End If
        Next

        node = xmlnode.SelectSingleNode("contentDetails/boundStreamId")
        If node IsNot Nothing Then
            value.BoundStreamId = node.InnerText
        End If
        Return value
    End Function
    ''' <summary>
    ''' The streamName, ingestionAddress and id are all required, checked in that order, so a reply
    ''' missing several of them reports streamName.
    ''' </summary>
    Private Function ParseStream(xmlnode As XmlNode) As YouTubeStream
        Dim value As New YouTubeStream
        Dim node As XmlNode = xmlnode.SelectSingleNode("cdn/ingestionInfo/streamName")
        If node Is Nothing Then
            Throw New YouTubeException("Could not find streamName")
        End If
        value.StreamName = node.InnerText
        node = xmlnode.SelectSingleNode("cdn/ingestionInfo/ingestionAddress")
        If node Is Nothing Then
            Throw New YouTubeException("Could not find ingestionAddress")
        End If
        value.IngestionAddress = node.InnerText
        node = xmlnode.SelectSingleNode("id")
        If node Is Nothing Then
            Throw New YouTubeException("Could not find streamId")
        End If
        Dim id As String = node.InnerText
        value.StreamId = id

        Return value
    End Function
    Public Function CreateBroadcastAndStream(title As String, startTime As Date, privacyStatus As YTPrivacyStatus) As YouTubeBroadcastAndStream
        ' The stream is created first so that its id exists for the bind step. Both create replies
        ' are parsed from the document root because each returns a single resource rather than an
        ' items list.
        Dim xmlDoc As XmlDocument = CreateStream(title)
        Dim stream As YouTubeStream = ParseStream(xmlDoc.DocumentElement)
        xmlDoc = CreateBroadcast(title, startTime, privacyStatus)
        Dim broadcast As YouTubeBroadcast = ParseBroadcast(xmlDoc.DocumentElement)
        ' If this or an earlier step throws, nothing created before it is removed.
        xmlDoc = UpdateBroadcast(broadcast.BroadcastId, stream.StreamId)
        Dim result As New YouTubeBroadcastAndStream
        result.Broadcast = broadcast
        result.Stream = stream
        Return result
    End Function
    Public Sub EndBroadcast(broadcastId As String)
        ' Moves the broadcast to the complete state through the transition endpoint. The body is
        ' empty and the reply is discarded.
        Dim url As String = "https://www.googleapis.com/youtube/v3/liveBroadcasts/transition?id=" + broadcastId + "&broadcastStatus=complete"
        PostToYouTube(url, "")
    End Sub
End Class
