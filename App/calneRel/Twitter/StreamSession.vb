Imports System.Net
Imports System.Net.Sockets
Imports System.Xml

Namespace calneRel.Twitter
''' <summary>
''' The Twitter (Periscope) streaming provider: the account signed in through the browser, and the
''' broadcast that Start creates on the reusable stream source. The broadcast is ended from the
''' settings dialog or when its output is switched off.
''' </summary>
Friend Class StreamSession
    Inherits StreamServiceBase

    Private Const ConsumerKey As String = "YOUR_CONSUMER_KEY"
    Private Const ConsumerSecret As String = "YOUR_CONSUMER_SECRET"
    Private ReadOnly api As New TwitterAPI(ConsumerKey, ConsumerSecret, "calneRel")
    Private ReadOnly settings As New TwitterSettings

    ''' <summary>
    ''' The signed-in account as RefreshAccount last read it; Nothing when signed out.
    ''' </summary>
    Friend Account As TwitterUser

    Sub New(node As XmlNode)
        MyBase.New(node)
    End Sub

    ''' <summary>
    ''' True while the broadcast this session started has not ended.
    ''' </summary>
    Friend Function IsBroadcasting() As Boolean
        If String.IsNullOrEmpty(settings.BroadcastId) Then Return False
        Return Not api.IsBroadcastEnded(api.GetCurrentUserID(), settings.BroadcastId)
    End Function

    ''' <summary>
    ''' Ends the broadcast this session started; it is forgotten even when the service refuses.
    ''' </summary>
    Friend Sub EndBroadcast()
        If Not String.IsNullOrEmpty(settings.BroadcastId) Then
            Dim id As String = settings.BroadcastId
            settings.BroadcastId = ""
            api.EndBroadcast(api.GetCurrentUserID(), id)
        End If
    End Sub

    ''' <summary>
    ''' Reads the account again; a token the service refuses counts as signed out.
    ''' </summary>
    Friend Sub RefreshAccount()
        Account = Nothing
        If String.IsNullOrEmpty(api.Token) Then Return
        Try
            Account = api.GetCurrentUser()
        Catch ex As TwitterException
            Logger.WriteLine("Twitter.Refresh", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Signs in through the browser; the service sends it back to a free port of this machine with
    ''' the token and verifier that become the access token.
    ''' </summary>
    Friend Sub SignIn()
        Dim port As New TcpListener(IPAddress.Loopback, 0)
        port.Start()
        Dim callback As String = "http://127.0.0.1:" & CType(port.LocalEndpoint, IPEndPoint).Port & "/"
        port.Stop()
        api.SetToken(Nothing, Nothing)
        Dim answer As Collections.Specialized.NameValueCollection = AppHost.SignInLoopback(api.GetLoginURL(callback), callback)
        If answer Is Nothing OrElse String.IsNullOrEmpty(answer("oauth_verifier")) Then
            Throw New TwitterException("Twitter login was not completed.")
        End If
        api.CompleteAccessToken(answer("oauth_token"), answer("oauth_verifier"))
        settings.Token = api.Token
        settings.TokenSecret = api.TokenSecret
    End Sub

    Public Overrides Function Configure(name As String, value As String) As String
        Using frm As New calneRel.frmTwitterSettings
            frm.Session = Me
            frm.TitleTextBox.Text = settings.BroadcastTitle
            frm.RefreshSettings()
            If frm.ShowDialog = DialogResult.OK Then
                settings.BroadcastTitle = frm.TitleTextBox.Text
            End If
        End Using
        Return "<channels><channel name=""Stream Now""><rtmp></rtmp><stream></stream></channel></channels>"
    End Function

    ''' <summary>
    ''' Creates and publishes a broadcast; its source's address and key go on the request.
    ''' </summary>
    Public Overrides Function Start(request As ChannelRequest) As Boolean
        Me.ActiveChannel = request.Channel
        api.CheckLogin()
        Dim sb As TwitterSourceAndBroadcast = api.CreateAndStartBroadcast(settings.BroadcastTitle, Globalization.CultureInfo.CurrentCulture.TwoLetterISOLanguageName)
        settings.BroadcastId = sb.Broadcast.ID
        request.RtmpAddress = sb.Source.RTMPUrl
        request.StreamKey = sb.Source.RTMPStreamKey
        request.Channel = Me.ActiveChannel
        Return True
    End Function

    Public Overrides Sub OnActiveChanged(request As ChannelRequest, active As Boolean)
        If Not active Then EndBroadcast()
    End Sub

    ''' <summary>
    ''' A title is needed before a broadcast can start.
    ''' </summary>
    Public Overrides ReadOnly Property CanStart As Boolean
        Get
            Return Not String.IsNullOrEmpty(settings.BroadcastTitle)
        End Get
    End Property

    Public Overrides Property State As String
        Get
            Return settings.ToXML()
        End Get
        Set(value As String)
            settings.FromXML(value)
            api.SetToken(settings.Token, settings.TokenSecret)
        End Set
    End Property
End Class
End Namespace
