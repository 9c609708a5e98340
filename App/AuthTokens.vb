Imports System.Collections.Specialized
Imports System.IO
Imports System.Net
Imports System.Xml
''' <summary>
''' Google sign-in tokens for YouTube: the refresh token, the access token and the time it
''' expires. SignIn goes through the browser, whose answer comes back to
''' http://127.0.0.1:port/oauth2callback/ with a code that the token address turns into both tokens.
''' CheckSignedIn renews an expired access token from the refresh token.
''' </summary>
Friend Class AuthTokens
    Friend Shared SignInAddress As String = AppHost.ServiceAddress("GoogleSignIn", "https://accounts.google.com")
    Private Const ClientId As String = "YOUR_CLIENT_ID"
    Private Const ClientSecret As String = "YOUR_CLIENT_SECRET"

    Private ReadOnly _port As Integer
    Private _refreshToken As String = ""
    Private _token As String = ""
    Private _expires As Date

    Sub New(port As Integer)
        _port = port
    End Sub

    ReadOnly Property RefreshToken As String
        Get
            Return _refreshToken
        End Get
    End Property

    ReadOnly Property AccessToken As String
        Get
            Return _token
        End Get
    End Property

    ReadOnly Property ExpiresAt As Date
        Get
            Return _expires
        End Get
    End Property

    Sub Reset()
        _refreshToken = ""
        _token = ""
        _expires = New Date
    End Sub

    Sub SetRefreshToken(refreshToken As String)
        _refreshToken = refreshToken
    End Sub

    Sub SetAccessToken(token As String, expires As Date)
        _token = token
        _expires = expires
    End Sub

    ''' <summary>
    ''' Waits for the browser's answer; an answer without a code (the user declined) or none at all
    ''' throws, and the tokens held stay as they were.
    ''' </summary>
    Sub SignIn(scope As String)
        Dim redirect As String = "http://127.0.0.1:" & _port & "/oauth2callback/"
        Dim url As String = SignInAddress & "/o/oauth2/auth?response_type=code&access_type=offline&client_id=" & ClientId & "&redirect_uri=" & Uri.EscapeDataString(redirect) & "&scope=" & Uri.EscapeDataString(scope)
        Dim answer As NameValueCollection = AppHost.SignInLoopback(url, redirect)
        If answer Is Nothing OrElse String.IsNullOrEmpty(answer("code")) Then
            Throw New calneRel.YouTube.YouTubeException("YouTube sign-in was not completed.")
        End If
        Dim post As New NameValueCollection
        post.Add("grant_type", "authorization_code")
        post.Add("code", answer("code"))
        post.Add("redirect_uri", redirect)
        Dim reply As XmlDocument = RequestToken(post)
        Dim node As XmlNode = reply.SelectSingleNode("root/refresh_token")
        If node Is Nothing Then
            Throw New calneRel.YouTube.YouTubeException("Could not find refresh_token")
        End If
        _refreshToken = node.InnerText
        ReadAccessToken(reply)
    End Sub

    Sub SignOut()
        Reset()
    End Sub

    ''' <summary>
    ''' Signed in means a refresh token is held. An access token that is missing or expires within a
    ''' minute is renewed first; a refused renewal throws the service's error.
    ''' </summary>
    Function CheckSignedIn() As Boolean
        If String.IsNullOrEmpty(_refreshToken) Then Return False
        If String.IsNullOrEmpty(_token) OrElse _expires < Now.AddMinutes(1) Then
            Dim post As New NameValueCollection
            post.Add("grant_type", "refresh_token")
            post.Add("refresh_token", _refreshToken)
            ReadAccessToken(RequestToken(post))
        End If
        Return True
    End Function

    Private Sub ReadAccessToken(reply As XmlDocument)
        Dim node As XmlNode = reply.SelectSingleNode("root/access_token")
        If node Is Nothing Then
            Throw New calneRel.YouTube.YouTubeException("Could not find access_token")
        End If
        Dim seconds As Integer = 3600
        Dim expiresIn As XmlNode = reply.SelectSingleNode("root/expires_in")
        If expiresIn IsNot Nothing Then Integer.TryParse(expiresIn.InnerText, seconds)
        SetAccessToken(node.InnerText, Now.AddSeconds(seconds))
    End Sub

    ''' <summary>
    ''' POSTs the form to the token address; an HTTP error body becomes YouTubeJSONException, as for
    ''' the other YouTube calls.
    ''' </summary>
    Private Function RequestToken(post As NameValueCollection) As XmlDocument
        post.Add("client_id", ClientId)
        post.Add("client_secret", ClientSecret)
        Try
            Dim client As New WebClient
            Dim result As Byte() = client.UploadValues(YouTubeApiClient.BaseAddress & "/oauth2/v4/token", post)
            Return JsonXmlConverter.ConvertToXML(Text.Encoding.UTF8.GetString(result))
        Catch ex As WebException
            Dim httpResponse As HttpWebResponse = DirectCast(ex.Response, HttpWebResponse)
            If httpResponse IsNot Nothing Then
                Using streamReader As New StreamReader(httpResponse.GetResponseStream())
                    Dim response As String = streamReader.ReadToEnd()
                    If Not String.IsNullOrEmpty(response) Then
                        Throw New calneRel.YouTube.YouTubeJSONException(response)
                    End If
                End Using
            End If
            Throw
        End Try
    End Function
End Class
