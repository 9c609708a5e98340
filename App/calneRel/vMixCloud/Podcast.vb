' Runs a browser-based sign-in in two ways and reports the outcome through Completed or Failed,
' raised on a background worker thread. OAuthClient opens the service's sign-in page with a random
' state GUID. It then polls the service with that state once a second until the reply is anything
' other than NO_STATE, and that reply becomes Token. It can also refresh or revoke tokens with
' direct synchronous requests. OAuthClientLoopback opens a given URL and waits for the shared
' LoopbackReceived call to hand it a code, signalled through an AutoResetEvent. In both classes
' the worker thread is cleared only by CancelLogin, which Dispose also calls.
Imports System
Imports System.Diagnostics
Imports System.Net
Imports System.Text
Imports System.Threading

Namespace calneRel.vMixCloud

    ''' <summary>
    ''' Holds the token text and its lifetime in seconds, parsed by RefreshToken from an
    ''' "expires,token" reply.
    ''' </summary>
    Public Class OAuthToken
        Public Token As String
        Public ExpiresSeconds As Long
    End Class

    Public Class OAuthClient : Implements IOAuthClient, IDisposable
        ''' <summary>
        ''' Scheme and host of the sign-in service.
        ''' </summary>
        Friend Shared BaseAddress As String = AppHost.ServiceAddress("CloudAuth", "https://auth.example")
        Dim _key As String
        Dim _oauthType As String
        ''' <summary>
        ''' Set once per instance in the constructor, so every login on the same instance sends the
        ''' same state in the sign-in URL and in each poll.
        ''' </summary>
        Dim _state As String

        Public Sub New(ByVal typeName As String)
            _oauthType = typeName
            _state = Guid.NewGuid.ToString
            _key = "YOUR_OAUTH_KEY"
        End Sub

        Public Event Completed As IOAuthClient.CompletedEventHandler Implements IOAuthClient.Completed
        Protected Sub OnCompleted()
            RaiseEvent Completed(Me, EventArgs.Empty)
        End Sub

        Public Event Failed As IOAuthClient.FailedEventHandler Implements IOAuthClient.Failed
        Protected Sub OnFailed()
            RaiseEvent Failed(Me, EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' Empty from BeginLogin until a poll answers; read it once Completed has fired.
        ''' </summary>
        Public ReadOnly Property Token As String
            Get
                Return _token
            End Get
        End Property

        Dim _token As String
        Dim _thread As Thread
        Dim _cancel As Boolean = False
        Public Sub BeginLogin() Implements IOAuthClient.BeginLogin
            ' _thread is reset only by CancelLogin, so a second login on the same instance, even
            ' after Completed or Failed, needs CancelLogin first.
            If (_thread IsNot Nothing) Then Throw New Exception("Login already in progress")
            Dim url As String = BaseAddress & "/oauth/?key=" & _key & "&type=" & _oauthType & "&state=" & _state
            ' The browser is opened before any state is touched, so if StartBrowser throws, no
            ' thread starts and BeginLogin can be called again.
            StartBrowser(url)
            _token = ""
            _cancel = False
            _thread = New Thread(AddressOf GetToken)
            _thread.IsBackground = True
            _thread.Start()
        End Sub

        ''' <summary>
        ''' Synchronous; the reply is split at its first comma, so "3600,abc,def" gives
        ''' ExpiresSeconds 3600 and Token "abc,def". An empty or comma-less reply returns Nothing,
        ''' while request errors, including the 5-second timeout, propagate to the caller.
        ''' </summary>
        Public Function RefreshToken(ByVal refresh_token As String) As OAuthToken
            Dim URL As String = BaseAddress & "/oauth/api.ashx?cmd=RefreshToken&type=" & _oauthType & "&refresh_token=" & refresh_token

            Dim client As New TimeoutWebClient(5000)
            Dim response As String = client.DownloadString(URL)
            If Not String.IsNullOrEmpty(response) AndAlso response.Contains(",") Then

                Dim expires As String = response.Substring(0, response.IndexOf(","))
                Dim token As String = response.Substring(response.IndexOf(",") + 1)

                Dim oauth As New calneRel.vMixCloud.OAuthToken()
                oauth.Token = token
                ' If the part before the comma is not a whole number, TryParse leaves
                ' ExpiresSeconds at 0 and the token is still returned.
                Long.TryParse(expires, oauth.ExpiresSeconds)
                Return oauth
            End If

            Return Nothing

        End Function

        ''' <summary>
        ''' Sends the revoke request and ignores the reply; request errors propagate.
        ''' </summary>
        Public Sub RevokeToken(ByVal refresh_token As String)
            Dim URL As String = BaseAddress & "/oauth/api.ashx?cmd=RevokeToken&type=" & _oauthType & "&refresh_token=" & refresh_token

            Dim client As New TimeoutWebClient(5000)
            Dim response As String = client.DownloadString(URL)
        End Sub

        ''' <summary>
        ''' Polls until the service answers or _cancel is set. Request errors are swallowed and
        ''' retried after the 1-second sleep, and exceptions from event handlers are swallowed too.
        ''' An empty answer counts as an answer and raises Failed.
        ''' </summary>
        Private Sub GetToken()
            Do
                If _cancel Then Exit Do
                Try
                    If GetTokenFromState(_token) Then
                        Try
                            If String.IsNullOrEmpty(_token) Then
                                OnFailed()
                            Else
                                OnCompleted()
                            End If
                        Catch
                        End Try
                        ' Leaving the loop after the first answer means only one of Completed or
                        ' Failed is raised per login.
                        Exit Do
                    End If
                Catch
                End Try
                Thread.Sleep(1000)
            Loop
        End Sub

        ''' <summary>
        ''' Returns False only for the literal reply NO_STATE; any other reply, including an empty
        ''' one, is written through the ByRef argument into _token.
        ''' </summary>
        Private Function GetTokenFromState(ByRef result As String) As Boolean
            Dim client As New TimeoutWebClient(5000)
            Dim url As String = BaseAddress & "/oauth/api.ashx?cmd=GetToken&state=" & _state
            Dim token As String = client.DownloadString(url)
            If token = "NO_STATE" Then Return False
            result = token
            Return True
        End Function

        ''' <summary>
        ''' Any launcher error is replaced with a single "Web Browser not found." exception, which
        ''' BeginLogin passes on.
        ''' </summary>
        Private Sub StartBrowser(ByVal url As String)
            Try
                BrowserLauncher.OpenUrl(url)
            Catch
                Throw New Exception("Web Browser not found.")
            End Try
        End Sub

        Public Sub CancelLogin() Implements IOAuthClient.CancelLogin
            If _thread IsNot Nothing Then
                _cancel = True
                ' The 6-second wait covers one 1-second sleep plus one 5-second request before the
                ' flag is seen; only after that is the thread aborted.
                If Not _thread.Join(6000) Then _thread.Abort()
                _thread = Nothing
            End If
        End Sub


        ''' <summary>
        ''' WebClient whose requests use the given timeout in milliseconds and whose DownloadString
        ''' decodes replies as UTF-8.
        ''' </summary>
        Private Class TimeoutWebClient
            Inherits WebClient

            Private _timeout As Integer = 0

            Public Sub New(ByVal timeout As Integer)
                _timeout = timeout
                Encoding = Text.Encoding.UTF8
            End Sub

            Protected Overrides Function GetWebRequest(ByVal address As System.Uri) As System.Net.WebRequest
                Dim w As WebRequest = MyBase.GetWebRequest(address)
                w.Timeout = _timeout
                Return w
            End Function
        End Class


        Private _disposed As Boolean
        ''' <summary>
        ''' Errors from CancelLogin are swallowed, and _disposed makes repeated calls do nothing.
        ''' </summary>
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            If Not _disposed Then
                Try
                    CancelLogin()
                Catch
                End Try
            End If
            _disposed = True
        End Sub


        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
        End Sub

    End Class

    Public Class OAuthClientLoopback : Implements IOAuthClient, IDisposable
        Dim _auth_url As String
        Dim _state As String

        Public Sub New(ByVal url As String)
            _auth_url = url
            _state = Guid.NewGuid.ToString
        End Sub

        Public Event Completed As IOAuthClient.CompletedEventHandler Implements IOAuthClient.Completed
        Protected Sub OnCompleted()
            RaiseEvent Completed(Me, EventArgs.Empty)
        End Sub

        Public Event Failed As IOAuthClient.FailedEventHandler Implements IOAuthClient.Failed
        Protected Sub OnFailed()
            RaiseEvent Failed(Me, EventArgs.Empty)
        End Sub

        Public ReadOnly Property Code As String
            Get
                Return _code
            End Get
        End Property

        ''' <summary>
        ''' A single shared slot, so only the most recently started login receives codes; an earlier
        ''' instance keeps waiting until it is cancelled.
        ''' </summary>
        Private Shared _inst As OAuthClientLoopback
        Private _thread As Thread
        Private _cancel As Boolean = False

        Dim _code As String
        ''' <summary>
        ''' Closed and set to Nothing by CancelLogin, then recreated by BeginLogin.
        ''' </summary>
        Private _eh As Threading.AutoResetEvent = New Threading.AutoResetEvent(False)

        ''' <summary>
        ''' Stores the code on the registered instance and wakes its waiting thread, or does nothing
        ''' if no login is registered. An AutoResetEvent stays signalled until a wait consumes it,
        ''' so a code arriving before GetCode starts waiting is not lost.
        ''' </summary>
        Public Shared Sub LoopbackReceived(ByVal code As String)
            Dim i As OAuthClientLoopback = _inst
            If i IsNot Nothing Then
                i._code = code
                i._eh.Set()
            End If
        End Sub

        Public Sub BeginLogin() Implements IOAuthClient.BeginLogin
            If (_thread IsNot Nothing) Then Throw New Exception("Login already in progress")
            If _eh Is Nothing Then _eh = New Threading.AutoResetEvent(False)
            ' Clears any signal left over from an earlier LoopbackReceived call, so it cannot
            ' complete this login.
            _eh.Reset()
            ' Registered before the browser opens, so a fast callback already finds this instance.
            _inst = Me

            _code = ""
            _cancel = False
            StartBrowser(_auth_url)
            _thread = New Thread(AddressOf GetCode)
            _thread.IsBackground = True
            _thread.Start()
        End Sub

        ''' <summary>
        ''' Waits in 1-second slices so _cancel is checked at least once a second; an empty code
        ''' raises Failed. If a handler throws, the loop sleeps and then waits for another signal.
        ''' </summary>
        Private Sub GetCode()
            Do
                If _cancel Then Exit Do
                Try
                    If _eh.WaitOne(1000) Then

                        If Not (String.IsNullOrEmpty(_code)) Then
                            OnCompleted()
                        Else
                            OnFailed()
                        End If
                        Exit Do
                    End If
                Catch
                    Thread.Sleep(1000)
                End Try
            Loop
        End Sub

        Private Sub StartBrowser(ByVal url As String)
            Try
                BrowserLauncher.OpenUrl(url)
            Catch
                Throw New Exception("Web Browser not found.")
            End Try
        End Sub

        Public Sub CancelLogin() Implements IOAuthClient.CancelLogin
            ' The shared slot is cleared only if it still points to this instance, so cancelling
            ' an older client does not unregister a newer one.
            Interlocked.CompareExchange(Of OAuthClientLoopback)(_inst, Nothing, Me)
            If _thread IsNot Nothing Then
                _cancel = True
                If Not _thread.Join(6000) Then _thread.Abort()
                _thread = Nothing
            End If
            If _eh IsNot Nothing Then
                ' The event is closed only after the worker has stopped or been aborted.
                _eh.Close()
                _eh = Nothing
            End If
        End Sub


        Private _disposed As Boolean
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            If Not _disposed Then
                Try
                    CancelLogin()
                Catch
                End Try
            End If
            _disposed = True
        End Sub


        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
        End Sub

    End Class

End Namespace
