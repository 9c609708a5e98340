' Signs calls to the Twitter REST API with OAuth 1.0 HMAC-SHA1 and wraps the calls needed to log a
' user in, post a status and run a live video broadcast. Every signed call goes through
' MakeRequest. It rebuilds the address on BaseAddress, signs the request with the consumer secret
' plus the stored token secret, and returns the raw reply text. Callers turn that reply into a
' NameValueCollection or, through JSON.ConvertToXML, into an XmlDocument whose nodes feed the
' small TwitterObject subclasses. A login runs GetLoginURL and then CompleteAccessToken with the
' verifier, or SetToken with a known pair; later signed calls then use the token pair held in the
' instance. TwitterSettings serializes that pair and a broadcast id and title to and from XML.
Imports System.Web
Imports System.IO
Imports System.Xml
Imports System.Net
Imports System.Text
Imports System.Security.Cryptography

Namespace calneRel.Twitter
Public Class TwitterAPI


    ''' <summary>
    ''' Application credentials: the key is sent as oauth_consumer_key, and the secret is the first
    ''' half of the HMAC key in MakeRequest.
    ''' </summary>
    Private consumerKey, consumerSecret As String
    ''' <summary>
    ''' The user's token pair, set by SetToken or CompleteAccessToken; when the secret is empty, the
    ''' signing key is just the consumer secret followed by &amp;.
    ''' </summary>
    Private m_token, m_tokenSecret As String
    ''' <summary>
    ''' Sent as the User-Agent header on signed requests and on GetSimpleResponseJSON.
    ''' </summary>
    Private userAgent As String

    ''' <summary>
    ''' Scheme and host the calls go to; the addresses below keep their path and query.
    ''' </summary>
    Friend Shared BaseAddress As String = AppHost.ServiceAddress("Twitter", "https://api.twitter.com")

    ''' <summary>
    ''' Name given to the stream sources this class creates, and the name CreateAndStartBroadcast
    ''' looks for when choosing an idle source to reuse.
    ''' </summary>
    Private Const TWITTER_UNUSED_SOURCE_NAME As String = "calneRelStream"
    ''' <summary>
    ''' Compared by exact, case-sensitive match with TwitterBroadcast.State in IsBroadcastEnded.
    ''' </summary>
    Public Const BROADCAST_ENDED As String = "ENDED"
    ''' <summary>
    ''' WebClient used by MakeRequest; it only changes how each request is set up.
    ''' </summary>
    Private Class NoExpect100WebClient
        Inherits WebClient
        Protected Overrides Function GetWebRequest(ByVal address As Uri) As WebRequest
            Dim request As HttpWebRequest = DirectCast(MyBase.GetWebRequest(address), HttpWebRequest)
            ' With no Expect: 100-continue header, POST and PUT bodies go out right after the
            ' headers instead of waiting for an interim 100 reply from the server.
            request.ServicePoint.Expect100Continue = False
            Return request
        End Function
    End Class


    ''' <summary>
    ''' Leaves the token pair empty; CheckLogin fails until SetToken or CompleteAccessToken fills
    ''' it.
    ''' </summary>
    Public Sub New(ByVal consumerKey As String, ByVal consumerSecret As String, ByVal userAgent As String)
        Me.consumerKey = consumerKey
        Me.consumerSecret = consumerSecret
        Me.userAgent = userAgent
    End Sub

    ''' <summary>
    ''' Raised when a request fails in MakeRequest and with the JSON bodies sent by CreateBroadcast
    ''' and StartBroadcast; failure messages include the full Authorization header text.
    ''' </summary>
    Public Event ErrorLog(ByVal sender As Object, ByVal e As TwitterEventArgs)
    Protected Sub OnErrorLog(ByVal message As String)
        RaiseEvent ErrorLog(Me, New TwitterEventArgs(message))
    End Sub

    'OAuth Specification
    Private Function GetTimestamp() As Long
        ' Parsing with GMT gives the Unix epoch in local time, and ToUniversalTime turns it back
        ' into UTC, so the difference below is Unix time.
        Dim beginTime As DateTime = DateTime.Parse("1 January 1970 00:00:00 GMT", System.Globalization.CultureInfo.InvariantCulture)
        Dim utcBeginTime As DateTime = beginTime.ToUniversalTime

        Dim currentTime As DateTime = Now
        Dim elapsed As TimeSpan = currentTime.ToUniversalTime - utcBeginTime
        ' CLng rounds to the nearest whole second, with halves going to even, rather than
        ' truncating, so the value can be up to half a second ahead.
        Return CLng(elapsed.TotalSeconds)
    End Function
    Private Function GetNonce() As String
        ' The GUID's 32 hex digits with the dashes removed give a fresh nonce for every request.
        Dim newGuid As Guid = Guid.NewGuid
        Return newGuid.ToString.Replace("-", "")
    End Function

    ''' <summary>
    ''' Stores an access token pair without going through the login steps; nothing is checked until
    ''' CheckLogin or the next call.
    ''' </summary>
    Public Sub SetToken(ByVal token As String, ByVal secret As String)
        Me.m_token = token
        Me.m_tokenSecret = secret
    End Sub

    ''' <summary>
    ''' Throws TwitterException when no token pair is held, then confirms the pair with a live
    ''' verify_credentials call. GetCurrentUserID itself throws when the reply has no id, so the
    ''' second check catches only an id that is present but empty.
    ''' </summary>
    Public Sub CheckLogin()

        If String.IsNullOrEmpty(m_token) Or String.IsNullOrEmpty(m_tokenSecret) Then
            Throw New TwitterException("Twitter is not currently logged in, please login to continue.")
        End If

        Dim userid As String = GetCurrentUserID()

        If String.IsNullOrEmpty(userid) Then
            Throw New TwitterException("Twitter login failed, please login to continue.")
        End If

    End Sub

    ''' <summary>
    ''' Exposes the current pair so it can be saved and later handed back to SetToken.
    ''' </summary>
    Public ReadOnly Property Token As String
        Get
            Token = Me.m_token
        End Get
    End Property
    Public ReadOnly Property TokenSecret As String
        Get
            TokenSecret = Me.m_tokenSecret

        End Get
    End Property
    'Microsoft only has a UrlEncode function, but that encodes the data according to POST values, I need something to url encode for OAuth
    Public Function URLEncode(ByVal value As String) As String
        ' The 66 characters that pass through unencoded: letters, digits and - _ . ~, the
        ' unreserved set of RFC 3986; every other character is percent-encoded below.
        Dim chars As Char() = New Char(65) {}
        chars(0) = "A"c
        chars(1) = "B"c
        chars(2) = "C"c
        chars(3) = "D"c
        chars(4) = "E"c
        chars(5) = "F"c
        chars(6) = "G"c
        chars(7) = "H"c
        chars(8) = "I"c
        chars(9) = "J"c
        chars(10) = "K"c
        chars(11) = "L"c
        chars(12) = "M"c
        chars(13) = "N"c
        chars(14) = "O"c
        chars(15) = "P"c
        chars(16) = "Q"c
        chars(17) = "R"c
        chars(18) = "S"c
        chars(19) = "T"c
        chars(20) = "U"c
        chars(21) = "V"c
        chars(22) = "W"c
        chars(23) = "X"c
        chars(24) = "Y"c
        chars(25) = "Z"c
        chars(26) = "a"c
        chars(27) = "b"c
        chars(28) = "c"c
        chars(29) = "d"c
        chars(30) = "e"c
        chars(31) = "f"c
        chars(32) = "g"c
        chars(33) = "h"c
        chars(34) = "i"c
        chars(35) = "j"c
        chars(36) = "k"c
        chars(37) = "l"c
        chars(38) = "m"c
        chars(39) = "n"c
        chars(40) = "o"c
        chars(41) = "p"c
        chars(42) = "q"c
        chars(43) = "r"c
        chars(44) = "s"c
        chars(45) = "t"c
        chars(46) = "u"c
        chars(47) = "v"c
        chars(48) = "w"c
        chars(49) = "x"c
        chars(50) = "y"c
        chars(51) = "z"c
        chars(52) = "0"c
        chars(53) = "1"c
        chars(54) = "2"c
        chars(55) = "3"c
        chars(56) = "4"c
        chars(57) = "5"c
        chars(58) = "6"c
        chars(59) = "7"c
        chars(60) = "8"c
        chars(61) = "9"c
        chars(62) = "-"c
        chars(63) = "_"c
        chars(64) = "."c
        chars(65) = "~"c
        Dim unreserved() As Char = chars

        Dim sb As StringBuilder = New StringBuilder()
        ' Works one UTF-16 char at a time; an empty value returns an empty string, and a Nothing
        ' value throws.
        For Each ch As Char In value

            'Space is not among the unreserved characters, so it is encoded as %20
            If ch = " " Then
                sb.Append("%20")
            Else
                Dim found = False
                For Each un As Char In unreserved
                    If ch = un Then
                        found = True
                    End If
                Next

                If found Then
                    sb.Append(ch)
                Else
                    ' Each UTF-8 byte is written as uppercase hex, the form used in signatures.
                    ' For example "+" gives "%2B", and "é" gives "%C3%A9".
                    For Each b As Byte In Encoding.UTF8.GetBytes(ch.ToString())
                        sb.Append("%" & b.ToString("X2"))
                    Next
                End If
            End If

        Next
        Return sb.ToString
    End Function
    'Used for JSON Encoding, obviously not inlcuding everything, but enough, just cover ourselves.
    Private Function JSONEncode(ByVal value As String) As String
        ' Backslashes must be doubled first; done after the escapes below, the backslash in \n or
        ' \" would itself be doubled and the output would change meaning.
        value = value.Replace("\", "\\")
        value = value.Replace(vbLf, "\n")
        value = value.Replace(vbCr, "\r")
        ' Other control characters, such as tab, are written as \u escapes.
        For c As Integer = 0 To 31
            value = value.Replace(ChrW(c), "\u" & c.ToString("x4"))
        Next
        ' Quotes are escaped last so their new backslash is not doubled by the first replace.
        value = value.Replace(ControlChars.Quote, "\" & ControlChars.Quote)
        Return value
    End Function

    ''' <summary>
    ''' Signs and sends one request. Caller keys in params get an oauth_ prefix and are combined
    ''' with the query-string parameters, the consumer key, nonce, timestamp, method and version in
    ''' the sorted signature base; only the oauth_ entries go into the Authorization header. Returns
    ''' the reply text, or raises ErrorLog and throws TwitterException on a web error.
    ''' </summary>
    Private Function MakeRequest(ByVal uri As Uri, ByVal type As String, ByVal params As System.Collections.Specialized.NameValueCollection, ByVal body As String) As String
        Dim comparer As StringComparer = StringComparer.Create(System.Globalization.CultureInfo.CurrentCulture, False)
        ' Only the path and query of the given address are kept; PathAndQuery already starts with
        ' /, so BaseAddress must end without a slash.
        uri = New Uri(BaseAddress & uri.PathAndQuery)

        'OAuth Uri

        Dim nonce As String = GetNonce()
        Dim timestamp As String = GetTimestamp()
        ' Address without the query, used in the signature base and as the POST or PUT target.
        Dim url As String = uri.GetLeftPart(UriPartial.Path)
        Dim query As String = ""
        If Not String.IsNullOrEmpty(uri.Query) Then
            ' Drops the leading ?, so a query of ?status=hi gives status=hi.
            query = uri.Query.Substring(1)
        End If

        Dim flattenedParameters As New System.Collections.Specialized.NameValueCollection()
        For Each key As String In params.AllKeys
            flattenedParameters.Add(key, params.Item(key))
        Next

        flattenedParameters.Add("consumer_key", consumerKey)
        flattenedParameters.Add("nonce", nonce)
        flattenedParameters.Add("signature_method", "HMAC-SHA1")
        flattenedParameters.Add("timestamp", timestamp)
        flattenedParameters.Add("version", "1.0")

        Dim signature_base As New StringBuilder()

        signature_base.Append(type & "&")
        signature_base.Append(URLEncode(url) & "&")


        ' ParseQueryString decodes the query, so each value is re-encoded below by URLEncode in
        ' the signature's own form; a + in the query therefore signs as a space, %20.
        Dim parameters As System.Collections.Specialized.NameValueCollection = System.Web.HttpUtility.ParseQueryString(query)
        For i As Integer = 0 To flattenedParameters.Count - 1
            Dim k As String = flattenedParameters.GetKey(i)
            Dim v As String = flattenedParameters(k)
            ' Every caller key is prefixed here, so callers pass token, callback or verifier, and
            ' these are signed as oauth_token, oauth_callback and oauth_verifier; a query key of
            ' the same prefixed name is overwritten.
            parameters("oauth_" & k) = v
        Next

        ' Keys are sorted with the default string comparer of List.Sort; a key repeated in the
        ' query yields one entry whose values NameValueCollection joins with commas.
        Dim sortedParameters As New List(Of String)
        For Each e As String In parameters.Keys
            sortedParameters.Add(e)
        Next
        ' Sort the keys
        sortedParameters.Sort()

        Dim params_string As New StringBuilder()
        For i As Integer = 0 To sortedParameters.Count - 1
            ' Only values are encoded; keys are written as they stand.
            params_string.Append(sortedParameters.Item(i) & "=" & URLEncode(parameters.Item(sortedParameters.Item(i))))
            If i <> sortedParameters.Count - 1 Then
                params_string.Append("&")
            End If
        Next

        ' The joined list is encoded again as a whole, so its = and & become %3D and %26;
        ' oauth_nonce=ab&oauth_timestamp=5, for example, appears as
        ' oauth_nonce%3Dab%26oauth_timestamp%3D5.
        signature_base.Append(URLEncode(params_string.ToString))

        ' The signing key is the consumer secret, then &, then the token secret; with no token
        ' secret held, the key ends with &.
        Dim key_encode As String = consumerSecret & "&"
        If Not String.IsNullOrEmpty(m_tokenSecret) Then
            key_encode &= m_tokenSecret
        End If
        Dim hmac As New HMACSHA1()

        hmac.Key = System.Text.Encoding.ASCII.GetBytes(key_encode)
        ' Every part of the base is ASCII by now (the method plus percent-encoded text), so ASCII
        ' bytes lose nothing; the 20-byte HMAC becomes a 28-character Base64 string.
        Dim auth As String = System.Convert.ToBase64String(hmac.ComputeHash(System.Text.Encoding.ASCII.GetBytes(signature_base.ToString)))

        parameters("oauth_signature") = auth
        ' The signature is added only after hashing so it is not part of its own base; re-sorting
        ' places it among the other oauth_ keys in the header.
        sortedParameters.Add("oauth_signature")
        sortedParameters.Sort()

        ' Add our signature to the querystring
        Dim sb As New StringBuilder()
        sb.Append("OAuth ")

        Dim oauthKeys As New List(Of String)
        For i As Integer = 0 To sortedParameters.Count - 1
            ' Query parameters such as status stay out of the header; they travel in the query for
            ' GET, or in the form body for POST and PUT.
            If sortedParameters(i).StartsWith("oauth_") Then
                oauthKeys.Add(sortedParameters(i))
            End If
        Next
        For i As Integer = 0 To oauthKeys.Count - 1
            sb.Append(oauthKeys(i) & "=""" & URLEncode(parameters.Item(oauthKeys(i))) & """")
            If i <> oauthKeys.Count - 1 Then
                sb.Append(", ")
            End If
        Next

        Dim wC As New NoExpect100WebClient()
        wC.Encoding = Encoding.UTF8

        wC.Headers.Add("Authorization", sb.ToString)
        wC.Headers.Add("User-Agent", userAgent)

        ' With no JSON body, the query becomes a form body, so a POST or PUT still carries the
        ' same values that were signed from the query.
        If String.IsNullOrEmpty(body) Then
            'We want to get around having to make every URL parameter go into the Uri again as some oauth parameters
            body = query

            wC.Headers.Add("Content-Type", "application/x-www-form-urlencoded")
        Else
            wC.Headers.Add("Content-Type", "application/json")
        End If
        Try
            Dim result As String = ""

            ' POST and PUT go to url, which has no query; every other method uses the full rebuilt
            ' uri, query included.
            If type = "POST" Or type = "PUT" Then
                result = wC.UploadString(url, type, body)
            Else
                result = wC.DownloadString(uri)
            End If

            Return result

        Catch wex As System.Net.WebException
            ' Response is Nothing when no HTTP reply arrived, such as on a failed connection; only
            ' the address and message are logged then.
            Dim response As HttpWebResponse = DirectCast(wex.Response, HttpWebResponse)
            If response Is Nothing Then
                OnErrorLog("Request: " & url)
                OnErrorLog("Error: " & wex.Message)
                Throw New TwitterException(wex.Message)
            End If
            Using sr As New StreamReader(response.GetResponseStream())
                Dim cleanResponse As String = sr.ReadToEnd()

                OnErrorLog("Auth: " & sb.ToString)
                OnErrorLog("Request: " & url)
                OnErrorLog("Body: " & body)
                OnErrorLog("Response: " & cleanResponse)

                ' An HTML page gives a generic message; any other reply text becomes the exception
                ' message as it stands.
                If cleanResponse.Contains("<html") Then
                    Throw New TwitterException("An unknown Twitter API error has occurred")
                Else
                    Throw New TwitterException(cleanResponse)
                End If
            End Using

        End Try

    End Function


    ''' <summary>
    ''' For the OAuth token endpoints, whose replies are form-encoded pairs rather than JSON; it
    ''' always sends an empty body, so the query becomes the form body.
    ''' </summary>
    Private Function ParseResponseQueryString(ByVal uri As Uri, ByVal type As String, ByVal params As System.Collections.Specialized.NameValueCollection) As System.Collections.Specialized.NameValueCollection
        Dim response As String = MakeRequest(uri, type, params, "")

        Return System.Web.HttpUtility.ParseQueryString(response)
    End Function
    ''' <summary>
    ''' For JSON endpoints: the reply is turned into an XmlDocument by JSON.ConvertToXML, and
    ''' callers read paths under root.
    ''' </summary>
    Private Function ParseResponseJSON(ByVal uri As Uri, ByVal type As String, ByVal params As System.Collections.Specialized.NameValueCollection, ByVal body As String) As XmlDocument

        Dim response As String = MakeRequest(uri, type, params, body)

        Dim xml As XmlDocument = JSON.ConvertToXML(response)


        Return xml
    End Function

    ''' <summary>
    ''' Unsigned POST of params as form fields, with only oauth_consumer_key and oauth_token added.
    ''' The address is used as given, not moved onto BaseAddress, and the reply is converted to XML
    ''' as in ParseResponseJSON.
    ''' </summary>
    Public Function GetSimpleResponseJSON(ByVal url As Uri, ByVal params As System.Collections.Specialized.NameValueCollection) As XmlDocument
        Dim wC As New System.Net.WebClient()
        wC.Encoding = Encoding.UTF8
        wC.Headers.Add("User-Agent", userAgent)

        ' These are added to the caller's own collection, so a collection passed twice holds each
        ' key twice, with NameValueCollection joining the values by commas.
        params.Add("oauth_consumer_key", consumerKey)
        params.Add("oauth_token", m_token)


        Dim output As Byte() = wC.UploadValues(url, params)
        Dim response As String = Encoding.UTF8.GetString(output)

        Dim xml As XmlDocument = JSON.ConvertToXML(response)
        Return xml
    End Function

    ''' <summary>
    ''' Returns the document as indented XML text, built in a StringBuilder.
    ''' </summary>
    Private Function ConvertPrettyPrint(ByVal doc As XmlDocument) As String

        Dim sb As New StringBuilder()
        Using stringWriter As New StringWriter(sb)
            Using xmlTextWriter As New XmlTextWriter(stringWriter)
                xmlTextWriter.Formatting = Formatting.Indented
                doc.WriteTo(xmlTextWriter)
            End Using
        End Using

        Return sb.ToString

    End Function

    ''' <summary>
    ''' First login step: requests a request token with the given callback and returns the authorize
    ''' address on BaseAddress for the user to open. The request-token secret in the reply is not
    ''' stored, and m_token is left unchanged.
    ''' </summary>
    Public Function GetLoginURL(ByVal callback As String) As String
        Dim params As New System.Collections.Specialized.NameValueCollection()

        params.Add("callback", callback)

        'Results:
        'oauth_token={request_token}
        'oauth_token_secret={request_token_secret}
        Dim response As System.Collections.Specialized.NameValueCollection = ParseResponseQueryString(New Uri("https://api.twitter.com/oauth/request_token"), "POST", params)


        'Results in redirect for oauth_verifier
        Return BaseAddress & "/oauth/authorize?oauth_token=" & response.Item("oauth_token")

    End Function
    ''' <summary>
    ''' Second login step: trades the request token returned to the callback, plus its verifier, for
    ''' an access token pair. Signing uses whatever token secret the instance holds at that moment,
    ''' which is empty on a fresh instance.
    ''' </summary>
    Public Sub CompleteAccessToken(ByVal token As String, ByVal verifier As String)
        Dim params As New System.Collections.Specialized.NameValueCollection()
        params.Add("token", token)
        params.Add("verifier", verifier)
        'Results: 
        'oauth_token={access_token}
        'oauth_token_secret={access_token_secret}
        Dim result As System.Collections.Specialized.NameValueCollection = ParseResponseQueryString(New Uri("https://api.twitter.com/oauth/access_token"), "POST", params)
        ' A reply without these keys sets the fields to Nothing, after which CheckLogin fails.
        Me.m_token = result.Item("oauth_token")
        Me.m_tokenSecret = result.Item("oauth_token_secret")
    End Sub

    ''' <summary>
    ''' Asks verify_credentials for the user and returns root/id as text, throwing TwitterException
    ''' if the node is missing.
    ''' </summary>
    Public Function GetCurrentUserID() As String 'UserID

        Dim params As New System.Collections.Specialized.NameValueCollection()
        params.Add("token", m_token)

        Dim xml As XmlDocument = ParseResponseJSON(New Uri("https://api.twitter.com/1.1/account/verify_credentials.json"), "GET", params, "")

        Dim n As XmlNode = xml.SelectSingleNode("root/id")
        If n Is Nothing Then
            Throw New TwitterException("Could not find current Twitter User ID")
        Else
            Return n.InnerText
        End If

    End Function

    ''' <summary>
    ''' Makes the same verify_credentials call as GetCurrentUserID, but builds a TwitterUser from
    ''' root without checking that the node exists.
    ''' </summary>
    Public Function GetCurrentUser() As TwitterUser

        Dim params As New System.Collections.Specialized.NameValueCollection()
        params.Add("token", m_token)

        Dim xml As XmlDocument = ParseResponseJSON(New Uri("https://api.twitter.com/1.1/account/verify_credentials.json"), "GET", params, "")

        Dim n As XmlNode = xml.SelectSingleNode("root")
        Return New TwitterUser(n)
    End Function

    ''' <summary>
    ''' Reads root/region from the v2 region endpoint; CreateAndStartBroadcast uses this code both
    ''' to match existing sources and to create new ones.
    ''' </summary>
    Public Function GetRegion() As String 'RegionCode
        Dim params As New System.Collections.Specialized.NameValueCollection()
        params.Add("token", m_token)

        Dim xml As XmlDocument = ParseResponseJSON(New Uri("https://api.twitter.com/2/region"), "GET", params, "")

        Dim n As XmlNode = xml.SelectSingleNode("root/region")
        If n Is Nothing Then
            Throw New TwitterException("Could not find Twitter streaming Region")
        Else
            Return n.InnerText
        End If

    End Function

    ''' <summary>
    ''' Registers a stream source for user_id and returns the root/source node as a
    ''' TwitterStreamSource, throwing if that node is absent.
    ''' </summary>
    Public Function CreateStreamSource(ByVal user_id As String, ByVal name As String, ByVal region As String) As TwitterStreamSource
        'user_id is the UserID, not name
        Dim params As New System.Collections.Specialized.NameValueCollection()
        params.Add("token", m_token)

        ' For the name calneRelStream and a region r1, the body is {"name": "calneRelStream",
        ' "region": "r1"}.
        Dim body As String = "{""name"": """ & JSONEncode(name) & """, ""region"": """ & JSONEncode(region) & """}"
        Dim xml As XmlDocument = ParseResponseJSON(New Uri("https://api.twitter.com/2/users/" & user_id & "/sources"), "POST", params, body)

        Dim n As XmlNode = xml.SelectSingleNode("root/source")
        If n Is Nothing Then
            Throw New TwitterException("Could not find created stream source")
        End If

        Return New TwitterStreamSource(n)
    End Function

    ''' <summary>
    ''' Lists the stream sources of user_id from root/sources/item; with no items the result is an
    ''' empty array, not Nothing.
    ''' </summary>
    Public Function GetStreamSources(ByVal user_id As String) As TwitterStreamSource()

        'user_id is the UserID
        Dim params As New System.Collections.Specialized.NameValueCollection()
        params.Add("token", m_token)

        Dim xml As XmlDocument = ParseResponseJSON(New Uri("https://api.twitter.com/2/users/" & user_id & "/sources"), "GET", params, "")

        Dim l As New List(Of TwitterStreamSource)
        For Each node As XmlNode In xml.SelectNodes("root/sources/item")
            l.Add(New TwitterStreamSource(node))
        Next
        Return l.ToArray()
    End Function


    ''' <summary>
    ''' Creates a broadcast on source_id and returns the root/broadcast node; the body is logged
    ''' through ErrorLog before it is sent.
    ''' </summary>
    Public Function CreateBroadcast(ByVal user_id As String, ByVal source_id As String, ByVal region As String, ByVal is_low_latency As Boolean) As TwitterBroadcast
        'user_id is the UserID, not name
        Dim params As New System.Collections.Specialized.NameValueCollection()
        params.Add("token", m_token)

        ' Boolean.ToString gives True or False, so ToLower is needed to produce the JSON literals
        ' true and false.
        Dim body As String = "{""source_id"": """ & source_id & """, ""region"": """ & JSONEncode(region) & """, ""is_low_latency"": " & is_low_latency.ToString.ToLower & "}"
        OnErrorLog("CreateBroadcast: " & body)
        Dim xml As XmlDocument = ParseResponseJSON(New Uri("https://api.twitter.com/2/users/" & user_id & "/broadcasts"), "POST", params, body)

        Dim n As XmlNode = xml.SelectSingleNode("root/broadcast")
        If n Is Nothing Then
            Throw New TwitterException("Could not find created broadcast")
        End If

        Return New TwitterBroadcast(n)
    End Function
    ''' <summary>
    ''' Fetches one broadcast, throwing TwitterException if the reply has no root/broadcast; request
    ''' failures propagate too, and IsBroadcastEnded relies on that.
    ''' </summary>
    Public Function GetBroadcast(ByVal user_id As String, ByVal broadcast_id As String) As TwitterBroadcast
        Dim params As New System.Collections.Specialized.NameValueCollection()
        params.Add("token", m_token)

        Dim xml As XmlDocument = ParseResponseJSON(New Uri("https://api.twitter.com/2/users/" & user_id & "/broadcasts/" & broadcast_id), "GET", params, "")

        Dim n As XmlNode = xml.SelectSingleNode("root/broadcast")
        If n Is Nothing Then
            Throw New TwitterException("Could not find selected broadcast")
        End If

        Return New TwitterBroadcast(n)
    End Function

    ''' <summary>
    ''' Publishes a created broadcast by a PUT that sets its state to PUBLISH, with title and locale
    ''' escaped and should_not_tweet fixed at false; returns the broadcast from the reply.
    ''' </summary>
    Public Function StartBroadcast(ByVal user_id As String, ByVal broadcast_id As String, ByVal title As String, ByVal locale As String) As TwitterBroadcast
        'user_id is the UserID, not name
        Dim params As New System.Collections.Specialized.NameValueCollection()
        params.Add("token", m_token)

        Dim body As String = "{""broadcast_id"": """ & broadcast_id & """, ""title"": """ & JSONEncode(title) & """, ""locale"": """ & JSONEncode(locale) & """, ""should_not_tweet"": false, ""state"": ""PUBLISH""}"
        OnErrorLog("StartBroadcast: " & body)
        Dim xml As XmlDocument = ParseResponseJSON(New Uri("https://api.twitter.com/2/users/" & user_id & "/broadcasts/" & broadcast_id & "/state"), "PUT", params, body)

        Dim n As XmlNode = xml.SelectSingleNode("root/broadcast")
        If n Is Nothing Then
            Throw New TwitterException("Could not find created broadcast")
        End If

        Return New TwitterBroadcast(n)
    End Function

    ''' <summary>
    ''' Sets the broadcast's state to END by a PUT and reports the value of root/success.
    ''' </summary>
    Public Function EndBroadcast(ByVal user_id As String, ByVal broadcast_id As String) As Boolean
        'user_id is the UserID, not name
        'broadcast_id is received from a previous CreateBroadcast
        Dim params As New System.Collections.Specialized.NameValueCollection()
        params.Add("token", m_token)

        Dim body As String = "{""state"": ""END""}"

        Dim xml As XmlDocument = ParseResponseJSON(New Uri("https://api.twitter.com/2/users/" & user_id & "/broadcasts/" & broadcast_id & "/state"), "PUT", params, body)

        Dim node As XmlNode = xml.SelectSingleNode("root/success")
        ' Assigning the function name sets the default result: it stays False unless success holds
        ' text that Boolean.TryParse reads as true, such as true or True; a failed parse also
        ' gives False.
        EndBroadcast = False
        If node IsNot Nothing Then
            Boolean.TryParse(node.InnerText, EndBroadcast)
        End If
        Return EndBroadcast

    End Function
    ''' <summary>
    ''' True when the broadcast's State is exactly ENDED, or when fetching it throws for any reason,
    ''' so network failures also count as ended; False otherwise.
    ''' </summary>
    Public Function IsBroadcastEnded(user_id As String, broadcast_id As String) As Boolean
        Dim bc As TwitterBroadcast
        Try
            bc = GetBroadcast(user_id, broadcast_id)
            If bc.State = BROADCAST_ENDED Then
                Return True
            End If

        Catch ex As Exception
            'Broadcast record is deleted when the User turns off String broadcasting thru the twitter site
            Return True
        End Try
        Return False


    End Function
    ''' <summary>
    ''' Runs the whole start sequence: user id, region, an idle source named
    ''' TWITTER_UNUSED_SOURCE_NAME in that region or else a new one, and then a broadcast that is
    ''' created and published. Returns the source together with the broadcast as StartBroadcast
    ''' returned it.
    ''' </summary>
    Public Function CreateAndStartBroadcast(ByVal title As String, ByVal locale As String) As TwitterSourceAndBroadcast

        'Gets the UserID and StreamRegion code
        Dim userid = GetCurrentUserID()
        If String.IsNullOrEmpty(userid) Then
            Throw New TwitterException("Could not find Twitter User ID")
        End If

        Dim streamRegion As String = GetRegion()
        If String.IsNullOrEmpty(streamRegion) Then
            Throw New TwitterException("Could not find Twitter Region")
        End If

        'Check to see if the Twitter StreamSource has already been created to re-use it, otherwise, create it.

        Dim streamSource As TwitterStreamSource = Nothing
        Dim found As TwitterStreamSource

        For Each found In GetStreamSources(userid)
            ' A source is reused only if its name and region match and it is not streaming, so an
            ' active source is never picked; otherwise a new one is created below.
            If found.Name = TWITTER_UNUSED_SOURCE_NAME And found.Region = streamRegion AndAlso found.IsStreamActive = False Then
                streamSource = found
                Exit For
            End If
        Next

        If streamSource Is Nothing Then
            streamSource = CreateStreamSource(userid, TWITTER_UNUSED_SOURCE_NAME, streamRegion)
        End If

        Dim broadcast As TwitterBroadcast
        ' Order matters: CreateBroadcast supplies the ID that StartBroadcast publishes, and the
        ' broadcast's region is taken from the source.
        broadcast = CreateBroadcast(userid, streamSource.ID, streamSource.Region, False)
        broadcast = StartBroadcast(userid, broadcast.ID, title, locale)
        Dim sb As New TwitterSourceAndBroadcast
        sb.Source = streamSource
        sb.Broadcast = broadcast

        Return sb

    End Function

    ''' <summary>
    ''' Posts a status and does not check the reply. The text rides in the query, which MakeRequest
    ''' moves into the form body and signs: for "hi there", HttpUtility.UrlEncode gives
    ''' status=hi+there, ParseQueryString decodes that to "hi there", and the value is signed as
    ''' hi%20there.
    ''' </summary>
    Public Sub UpdateStatus(ByVal status As String)
        Dim params As New System.Collections.Specialized.NameValueCollection()
        params.Add("token", m_token)

        Dim xml As XmlDocument = ParseResponseJSON(New Uri("https://api.twitter.com/1.1/statuses/update.json?status=" & HttpUtility.UrlEncode(status)), "POST", params, "")

    End Sub

    ''' <summary>
    ''' Lists the broadcasts of user_id and discards the reply; only a failed request, which throws,
    ''' tells the caller anything.
    ''' </summary>
    Public Sub Test(ByVal user_id As String)
        Dim params As New System.Collections.Specialized.NameValueCollection()
        params.Add("token", m_token)

        Dim xml As XmlDocument = ParseResponseJSON(New Uri("https://api.twitter.com/2/users/" & user_id & "/broadcasts"), "GET", params, "")


    End Sub
End Class

''' <summary>
''' Base for the parsed reply objects; it holds the node's id child as text, or Nothing when that
''' child is absent.
''' </summary>
Public Class TwitterObject
    Private m_ID As String
    Public ReadOnly Property ID As String
        Get
            ID = m_ID
        End Get
    End Property

    Public Sub New(ByVal node As XmlNode)
        Me._SetProperty(node, "id", m_ID)
    End Sub
    ''' <summary>
    ''' Copies the InnerText of the named child into prop by reference; a missing child leaves prop
    ''' untouched, so the field keeps its default.
    ''' </summary>
    Protected Sub _SetProperty(ByVal node As XmlNode, ByVal name As String, ByRef prop As String)
        Dim n As XmlNode = node.SelectSingleNode(name)
        If n IsNot Nothing Then
            prop = n.InnerText
        End If
    End Sub

End Class
''' <summary>
''' Broadcast read from a root/broadcast node; its fields are fixed after construction.
''' </summary>
Public Class TwitterBroadcast
    Inherits TwitterObject
    Private m_BroadcastID As String
    Private m_TwitterUserID As String
    Private m_State As String

    Public ReadOnly Property BroadcastID As String
        Get
            BroadcastID = Me.m_BroadcastID
        End Get
    End Property
    Public ReadOnly Property UserID As String
        Get
            UserID = Me.m_TwitterUserID
        End Get
    End Property
    Public ReadOnly Property State As String
        Get
            State = Me.m_State
        End Get
    End Property

    Public Sub New(node As XmlNode)
        MyBase.New(node)
        ' broadcast_id is stored apart from the inherited ID, which is read from id;
        ' CreateAndStartBroadcast passes ID, not BroadcastID, to StartBroadcast.
        Me._SetProperty(node, "broadcast_id", Me.m_BroadcastID)
        Me._SetProperty(node, "twitter_user_id", Me.m_TwitterUserID)
        Me._SetProperty(node, "state", Me.m_State)

    End Sub
End Class


''' <summary>
''' Stream source read from one source node; all fields are read-only after construction.
''' </summary>
Public Class TwitterStreamSource
    Inherits TwitterObject
    Private m_Name As String
    Private m_Region As String
    Private m_RTMSUrl As String
    Private m_RTMPUrl As String
    Private m_RTMPStreamKey As String
    Private m_IsStreamActive As Boolean

    Public ReadOnly Property Name As String
        Get
            Name = Me.m_Name
        End Get
    End Property
    Public ReadOnly Property Region As String
        Get
            Region = Me.m_Region
        End Get
    End Property
    Public ReadOnly Property RTMPUrl As String
        Get
            RTMPUrl = Me.m_RTMPUrl
        End Get
    End Property
    Public ReadOnly Property RTMPSUrl As String
        Get
            RTMPSUrl = Me.m_RTMSUrl
        End Get
    End Property
    Public ReadOnly Property RTMPStreamKey As String
        Get
            RTMPStreamKey = Me.m_RTMPStreamKey
        End Get
    End Property
    Public ReadOnly Property IsStreamActive As Boolean
        Get
            IsStreamActive = Me.m_IsStreamActive
        End Get
    End Property
    Public Sub New(ByVal node As XmlNode)
        MyBase.New(node)

        Me._SetProperty(node, "name", Me.m_Name)
        ' Region comes from the rtmp_region child, and this is the value CreateAndStartBroadcast
        ' compares with GetRegion.
        Me._SetProperty(node, "rtmp_region", Me.m_Region)
        Me._SetProperty(node, "rtmp_url", Me.m_RTMPUrl)
        Me._SetProperty(node, "rtmps_url", Me.m_RTMSUrl)
        Me._SetProperty(node, "rtmp_stream_key", Me.m_RTMPStreamKey)
        ' Read as text first; a missing or non-Boolean value leaves IsStreamActive False, because
        ' TryParse writes False on failure, so CreateAndStartBroadcast treats such a source as
        ' idle.
        Dim temp = ""
        Me._SetProperty(node, "is_stream_active", temp)
        Boolean.TryParse(temp, m_IsStreamActive)

    End Sub

End Class
''' <summary>
''' Plain pair returned by CreateAndStartBroadcast.
''' </summary>
Public Class TwitterSourceAndBroadcast
    Public Broadcast As TwitterBroadcast
    Public Source As TwitterStreamSource

End Class
''' <summary>
''' User details from the verify_credentials root: id, name and profile image address.
''' </summary>
Public Class TwitterUser
    Inherits TwitterObject
    Private m_Name As String
    Private m_ProfileImageUrl As String

    Public ReadOnly Property Name As String
        Get
            Name = Me.m_Name
        End Get
    End Property

    Public ReadOnly Property ProfileImageUrl As String
        Get
            ProfileImageUrl = Me.m_ProfileImageUrl
        End Get
    End Property

    Public Sub New(ByVal node As XmlNode)
        MyBase.New(node)

        Me._SetProperty(node, "name", Me.m_Name)
        Me._SetProperty(node, "profile_image_url", Me.m_ProfileImageUrl)

    End Sub

End Class
''' <summary>
''' Thrown here for a missing login, missing reply nodes and web errors; for web errors the message
''' is the reply text.
''' </summary>
Public Class TwitterException
    Inherits Exception
    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
End Class

''' <summary>
''' Carries one log line raised through ErrorLog.
''' </summary>
Public Class TwitterEventArgs
    Inherits EventArgs
    Public Message As String

    Public Sub New(ByVal msg As String)
        Me.Message = msg
    End Sub
End Class
''' <summary>
''' Holds the token pair and one broadcast's id and title, saved and loaded as a settings element.
''' </summary>
Public Class TwitterSettings
    Private _token As String
    Public Property Token As String
        Get
            Return Me._token
        End Get
        Set(value As String)
            Me._token = value
        End Set
    End Property

    Private _tokenSecret As String
    Public Property TokenSecret As String
        Get
            Return Me._tokenSecret
        End Get
        Set(value As String)
            Me._tokenSecret = value
        End Set
    End Property

    Private _broadcastId As String
    Public Property BroadcastId As String
        Get
            Return Me._broadcastId
        End Get
        Set(value As String)
            Me._broadcastId = value
        End Set
    End Property

    Private _broadcastTitle As String
    Public Property BroadcastTitle As String
        Get
            Return Me._broadcastTitle
        End Get
        Set(value As String)
            Me._broadcastTitle = value
        End Set
    End Property

    ''' <summary>
    ''' Writes a settings root with token, tokenSecret, broadcastId and broadcastTitle children, and
    ''' XmlDocument escapes the text; an unset field gives an element with no text.
    ''' </summary>
    Public Function ToXML() As String

        Dim xdocument As New XmlDocument()
        Dim root As XmlNode = xdocument.CreateElement("settings")
        Dim node As XmlNode = xdocument.CreateElement("token")
        node.InnerText = Me._token

        root.AppendChild(node)
        node = xdocument.CreateElement("tokenSecret")
        node.InnerText = Me._tokenSecret
        root.AppendChild(node)

        node = xdocument.CreateElement("broadcastId")
        node.InnerText = Me._broadcastId
        root.AppendChild(node)

        node = xdocument.CreateElement("broadcastTitle")
        node.InnerText = Me._broadcastTitle
        root.AppendChild(node)

        xdocument.AppendChild(root)
        Return xdocument.OuterXml

    End Function

    ''' <summary>
    ''' Reads the same layout back. Null or empty input changes nothing, a missing element keeps
    ''' that field's current value, and malformed XML throws from LoadXml.
    ''' </summary>
    Public Sub FromXML(xml As String)
        If Not String.IsNullOrEmpty(xml) Then
            Dim xdocument As New XmlDocument()
            xdocument.LoadXml(xml)

            Dim node As XmlNode
            node = xdocument.SelectSingleNode("settings/token")
            If node IsNot Nothing Then
                Me._token = node.InnerText
            End If
            node = xdocument.SelectSingleNode("settings/tokenSecret")
            If node IsNot Nothing Then
                Me._tokenSecret = node.InnerText
            End If
            node = xdocument.SelectSingleNode("settings/broadcastId")
            If node IsNot Nothing Then
                Me._broadcastId = node.InnerText
            End If
            node = xdocument.SelectSingleNode("settings/broadcastTitle")
            If node IsNot Nothing Then
                Me._broadcastTitle = node.InnerText
            End If
        End If
    End Sub

End Class
End Namespace
