Imports System.Collections.Specialized
Imports System.Net
Imports System.Web
''' <summary>
''' What the online streaming services take from the host: their base addresses, the format of
''' saved dates, and the browser sign-in whose answer comes back to this machine.
''' </summary>
Partial Friend NotInheritable Class AppHost

    Friend Shared ReadOnly FormatProvider As IFormatProvider = System.Globalization.CultureInfo.InvariantCulture

    ''' <summary>
    ''' The base address of an online service: the run's app setting "name.BaseAddress" when it
    ''' gives one, else the address written in the client.
    ''' </summary>
    Friend Shared Function ServiceAddress(name As String, address As String) As String
        Dim value As String = System.Configuration.ConfigurationManager.AppSettings(name & ".BaseAddress")
        If String.IsNullOrEmpty(value) Then Return address
        Return value
    End Function

    ''' <summary>
    ''' Opens url in the browser through OAuthClientLoopback and takes the service's redirect to
    ''' callback (http://127.0.0.1:port/path/). Returns the redirect's query, or Nothing when no
    ''' answer came within three minutes. The window keeps handling messages while it waits.
    ''' </summary>
    Friend Shared Function SignInLoopback(url As String, callback As String) As NameValueCollection
        Using listener As New HttpListener
            listener.Prefixes.Add(callback)
            listener.Start()
            listener.BeginGetContext(AddressOf LoopbackAnswer, listener)
            Using login As New calneRel.vMixCloud.OAuthClientLoopback(url)
                Dim done As New Threading.ManualResetEvent(False)
                AddHandler login.Completed, Sub() done.Set()
                AddHandler login.Failed, Sub() done.Set()
                login.BeginLogin()
                Dim timeout As Date = Now.AddMinutes(3)
                Do Until done.WaitOne(50) OrElse Now > timeout
                    Application.DoEvents()
                Loop
                If String.IsNullOrEmpty(login.Code) Then Return Nothing
                Return HttpUtility.ParseQueryString(login.Code)
            End Using
        End Using
    End Function

    Private Shared Sub LoopbackAnswer(result As IAsyncResult)
        Dim listener As HttpListener = CType(result.AsyncState, HttpListener)
        Try
            Dim context As HttpListenerContext = listener.EndGetContext(result)
            calneRel.vMixCloud.OAuthClientLoopback.LoopbackReceived(context.Request.Url.Query.TrimStart("?"c))
            Dim page As Byte() = Text.Encoding.UTF8.GetBytes("Sign-in complete, this window can be closed.")
            context.Response.ContentType = "text/plain; charset=utf-8"
            context.Response.OutputStream.Write(page, 0, page.Length)
            context.Response.Close()
        Catch ex As ObjectDisposedException
            ' The sign-in ended without an answer.
        Catch ex As HttpListenerException
        End Try
    End Sub

End Class
