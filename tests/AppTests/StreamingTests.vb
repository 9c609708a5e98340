Imports System.Net
Imports System.Xml.Linq
Imports calneRel.Twitter
Imports calneRel.YouTube
Imports StreamingServices

''' <summary>
''' The online streaming providers against the local stand-ins of the services; the browser is a
''' web client that follows the sign-in page's redirect, as a user agreeing would.
''' </summary>
Public Class StreamingTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own YouTube and Twitter services and its own state file, all released in
    ''' Dispose.
    ''' </summary>
    Private ReadOnly youTube As New YouTubeService
    Private ReadOnly twitter As New TwitterService
    Private ReadOnly statePath As String = IO.Path.GetTempFileName()

    Public Sub New()
        ' Points every client, and the sign-in page, at the local service addresses.
        YouTubeApiClient.BaseAddress = youTube.Address
        AuthTokens.SignInAddress = youTube.Address
        TwitterAPI.BaseAddress = twitter.Address
        ' The sign-in page is fetched on the thread pool, so the caller is not blocked. Following
        ' its redirect completes the sign-in. A WebException is ignored.
        BrowserLauncher.Opener = Sub(url) Threading.ThreadPool.QueueUserWorkItem(
            Sub()
                Try
                    Using browser As New WebClient
                        browser.DownloadString(url)
                    End Using
                Catch ex As WebException
                End Try
            End Sub)
        ' GetTempFileName creates the file; deleting it makes Load start with no saved state.
        IO.File.Delete(statePath)
        StreamServiceRegistry.Path = statePath
        StreamServiceRegistry.Load()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        youTube.Dispose()
        twitter.Dispose()
        IO.File.Delete(statePath)
    End Sub

    Private Shared Function Provider(name As String) As StreamServiceBase
        ' Find returns Nothing when no provider has that name.
        Return StreamServiceRegistry.Providers.Find(Function(p) p.Name = name)
    End Function

    ''' <summary>
    ''' Runs action on the dialog of type T once it is open, from a timer of the dialog's own loop.
    ''' </summary>
    Private Shared Sub WhenOpen(Of T As Form)(action As Action(Of T))
        ' A Forms timer ticks on the message loop, including a modal dialog's. It stops before
        ' running the action, so the action runs once.
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   Dim dialog As T = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                                   If dialog IsNot Nothing AndAlso dialog.Visible Then
                                       timer.Stop()
                                       action(dialog)
                                   End If
                               End Sub
        timer.Start()
    End Sub

    Private Shared Function SignedInYouTube(title As String) As YouTubeStreamService
        Dim service As YouTubeStreamService = CType(Provider("YouTube"), YouTubeStreamService)
        ' After signing in, the title and privacy are edited in the State XML and written back.
        service.Authorize()
        Dim state As XElement = XElement.Parse(service.State)
        state.Element("title").Value = title
        state.Element("privacy").Value = "unlisted"
        service.State = state.ToString()
        Return service
    End Function

    <Fact>
    Public Sub YouTubeLoginSignsInAndShowsTheAccount()
        Using f As New frmYouTubeSettings
            f._youTubeClient = CType(Provider("YouTube"), YouTubeStreamService)
            f.Show()
            Assert.Equal("Please click Login to continue", f.lblUsername.Text)
            f.LoginButton.PerformClick()
            Assert.Equal("presenter@example.com", f.lblUsername.Text)
            Assert.Equal("Logout", f.LoginButton.Text)
            Assert.True(f.SettingsPanel.Enabled)
        End Using
        ' The sign-in is kept in the saved state.
        StreamServiceRegistry.Save()
        StreamServiceRegistry.Load()
        Assert.Equal("presenter@example.com", CType(Provider("YouTube"), YouTubeStreamService).GetAccount())
    End Sub

    <Fact>
    Public Sub YouTubeStartCreatesAndBindsABroadcastAndTheNextStartEndsIt()
        Dim service As YouTubeStreamService = SignedInYouTube("Morning show")

        ' Start creates a broadcast and a stream and binds them. The request carries the stream's
        ' ingestion address and name.
        Dim request As ChannelRequest = StreamServiceRegistry.Start(service)

        Dim first As Dictionary(Of String, Object) = youTube.Broadcasts.Single()
        Dim stream As Dictionary(Of String, Object) = youTube.Streams.Single()
        Dim ingestion As Dictionary(Of String, Object) = CType(CType(stream("cdn"), Dictionary(Of String, Object))("ingestionInfo"), Dictionary(Of String, Object))
        Assert.Equal(ingestion("ingestionAddress"), request.RtmpAddress)
        Assert.Equal(ingestion("streamName"), request.StreamKey)
        Assert.Equal("Morning show", CType(first("snippet"), Dictionary(Of String, Object))("title"))
        Assert.Equal("unlisted", CType(first("status"), Dictionary(Of String, Object))("privacyStatus"))
        Assert.Equal(stream("id"), CType(first("contentDetails"), Dictionary(Of String, Object))("boundStreamId"))
        Assert.Equal("ready", CType(first("status"), Dictionary(Of String, Object))("lifeCycleStatus"))

        ' Stopping and starting again completes the first broadcast and creates a second one.
        StreamServiceRegistry.Stop(service, request)
        StreamServiceRegistry.Start(service)

        Assert.Equal("complete", CType(first("status"), Dictionary(Of String, Object))("lifeCycleStatus"))
        Assert.Equal(2, youTube.Broadcasts.Count)
    End Sub

    <Fact>
    Public Sub YouTubeEventListIsRefreshedAndStartStreamsToTheChosenEvent()
        Dim service As YouTubeStreamService = SignedInYouTube("Morning show")
        ' The token from the state creates two broadcasts directly: one eight hours ahead and one
        ' already ended.
        Dim api As New YouTubeApiClient(XElement.Parse(service.State).Element("token").Value)
        Dim evening As YouTubeBroadcastAndStream = api.CreateBroadcastAndStream("Evening news", Now.AddHours(8), YTPrivacyStatus.public)
        api.EndBroadcast(api.CreateBroadcastAndStream("Old show", Now, YTPrivacyStatus.public).Broadcast.BroadcastId)
        Dim listed As String() = Nothing

        ' The handler is queued before Configure opens the dialog modally.
        WhenOpen(Of frmYouTubeSettings)(Sub(f)
                                            f.EventRadio.Checked = True
                                            listed = f.EventsComboBox.Items.Cast(Of YouTubeBroadcast)().Select(Function(b) b.Title).ToArray()
                                            f.EventsComboBox.SelectedIndex = 0
                                            f.OkButton.PerformClick()
                                        End Sub)
        StreamServiceRegistry.Configure(service)
        Dim request As ChannelRequest = StreamServiceRegistry.Start(service)

        ' Only the upcoming event is listed. Start streams to its key and creates no broadcast, so
        ' the count stays 2.
        Assert.Equal({"Evening news"}, listed)
        Assert.Equal("Stream Now", request.Channel)
        Assert.Equal(evening.Stream.StreamName, request.StreamKey)
        Assert.Equal(2, youTube.Broadcasts.Count)
    End Sub

    <Fact>
    Public Sub YouTubeWithdrawnSignInFailsInTheServicesWords()
        Dim service As YouTubeStreamService = SignedInYouTube("Morning show")
        ' With access withdrawn, Start fails with the service's own message and creates no
        ' broadcast.
        youTube.RevokeAccess()

        Dim ex As YouTubeJSONException = Assert.Throws(Of YouTubeJSONException)(Sub() StreamServiceRegistry.Start(service))

        Assert.Equal("Request had invalid authentication credentials.", ex.Message)
        Assert.Empty(youTube.Broadcasts)
    End Sub

    <Fact>
    Public Sub TwitterLoginShowsTheAccount()
        Using f As New frmTwitterSettings
            f.Session = CType(Provider("Twitter"), StreamSession)
            ' Loads the session into the form before it is shown.
            f.RefreshSettings()
            f.Show()
            Assert.Equal("Not logged in", f.AccountTextBox.Text)
            f.LoginButton.PerformClick()
            Assert.Equal("Presenter", f.AccountTextBox.Text)
            Assert.Equal("Change", f.LoginButton.Text)
            Assert.True(f.ContainerPanel.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub TwitterBroadcastStartsWithTheOutputAndEndsWhenItStops()
        Dim session As StreamSession = CType(Provider("Twitter"), StreamSession)
        session.SignIn()
        Dim state As XElement = XElement.Parse(session.State)
        state.Element("broadcastTitle").Value = "Morning show"
        session.State = state.ToString()

        Dim request As ChannelRequest = StreamServiceRegistry.Start(session)

        Dim source As Dictionary(Of String, Object) = twitter.Sources.Single()
        Dim broadcast As Dictionary(Of String, Object) = twitter.Broadcasts.Single()
        Assert.Equal("calneRelStream", source("name"))
        Assert.Equal(source("rtmp_url"), request.RtmpAddress)
        Assert.Equal(source("rtmp_stream_key"), request.StreamKey)
        Assert.Equal("RUNNING", broadcast("state"))
        Assert.Equal("Morning show", broadcast("title"))
        Assert.True(session.IsBroadcasting())

        StreamServiceRegistry.Stop(session, request)

        Assert.Equal("ENDED", broadcast("state"))
        Assert.False(session.IsBroadcasting())
        ' Starting again reuses the source, so exactly one remains.
        StreamServiceRegistry.Start(session)
        Assert.Single(twitter.Sources)
    End Sub

    <Fact>
    Public Sub TwitterRequestsCarryTheRightTimeInAThaiCulture()
        Dim session As StreamSession = CType(Provider("Twitter"), StreamSession)
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' th-TH defaults to the Thai Buddhist calendar, so times formatted with the current
        ' culture would carry a different year. The original culture is restored in Finally.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("th-TH")
        Try
            session.SignIn()
            session.RefreshAccount()
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        Assert.Equal("Presenter", session.Account.Name)
    End Sub

    <Fact>
    Public Sub TwitterWithoutAnAnswerGivesTwitterException()
        Dim session As StreamSession = CType(Provider("Twitter"), StreamSession)
        session.SignIn()
        Dim state As XElement = XElement.Parse(session.State)
        state.Element("broadcastTitle").Value = "Morning show"
        session.State = state.ToString()
        ' With the service disposed, Start gets no answer and must throw TwitterException.
        twitter.Dispose()

        Assert.Throws(Of TwitterException)(Sub() StreamServiceRegistry.Start(session))
    End Sub

    <Fact>
    Public Sub StreamButtonsListTheProviders()
        Dim f As New frmmain()
        f.Show()
        ' The setup menu and the stream menu both list the providers in the order YouTube, then
        ' Twitter.
        f.cmdStreamingSetup.PerformClick()
        Assert.Equal({"YouTube Settings", "Twitter Settings"}, f.cmStreamingSetup.Items.Cast(Of ToolStripItem)().Select(Function(i) i.Text).ToArray())
        f.cmStreamingSetup.Close()
        f.cmStream.Show(f.cmdStreaming, 0, 0)
        Assert.Equal({"YouTube", "Twitter"}, f.cmStream.Items.Cast(Of ToolStripItem)().Select(Function(i) i.Text).ToArray())
        f.cmStream.Close()
        f.Close()
    End Sub

    <Fact>
    Public Sub RestreamSignInGivesTheServersWithTheUsersDefaultFirstAndTheKey()
        Using restream As New RestreamService
            calneRel.RestreamIO.RestreamAPI2.BaseAddress = restream.Address
            Dim api As New calneRel.RestreamIO.RestreamAPI2
            ' The login page sends the browser on to the program's relay page with the code.
            Dim login As HttpWebRequest = CType(WebRequest.Create(api.GetAuthenticationURL()), HttpWebRequest)
            ' Redirects are not followed, so the code can be read from the Location header.
            login.AllowAutoRedirect = False
            Dim relay As Uri
            Using answer As WebResponse = login.GetResponse()
                relay = New Uri(answer.Headers("Location"))
            End Using
            ' Takes the query, drops "?", splits it on "&", finds the "code=" pair and removes
            ' those five characters.
            Dim token As String = api.GetTokenFromCode(relay.Query.TrimStart("?"c).Split("&"c).First(Function(p) p.StartsWith("code=")).Substring(5))

            Dim servers As calneRel.RestreamIO.RestreamServer() = api.GetServers(token)

            ' The user's default server (ID 2) comes first, followed by the others in their order.
            Assert.Equal({2, 1, 3}, servers.Select(Function(server) server.ID).ToArray())
            Assert.Equal("rtmp://127.0.0.1/london", servers(0).URL)
            Assert.Equal(restream.StreamKey, api.GetStreamKey(token))
        End Using
    End Sub

    <Fact>
    Public Sub CloudSignInCompletesWithTheBrokersToken()
        Using cloud As New CloudAuthService
            calneRel.vMixCloud.OAuthClient.BaseAddress = cloud.Address
            Using client As New calneRel.vMixCloud.OAuthClient("restream")
                Dim done As New Threading.ManualResetEvent(False)
                ' Completed releases the wait below, which allows up to 10 seconds.
                AddHandler client.Completed, Sub() done.Set()

                client.BeginLogin()

                Assert.True(done.WaitOne(10000))
                Assert.StartsWith("restream-", client.Token)
                Assert.Equal(3600, client.RefreshToken(client.Token).ExpiresSeconds)
            End Using
        End Using
    End Sub

End Class
