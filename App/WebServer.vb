Imports System.Net
Imports System.Text
Imports System.Threading

''' <summary>
''' The type of AppState.WebServer: the program's web server for the web remote and the API, on Port,
''' bound to 127.0.0.1. "/api" runs a function from the query (Function, Input, Value, ...) or,
''' without one, returns the state XML; "/" is the button page, where "?id=" runs that shortcut;
''' "/buttonimage?id=" is a button's image.
''' </summary>
Friend Class WebServer

    ''' <summary>
    ''' The port.
    ''' </summary>
    Friend Port As Integer = 8088

    ''' <summary>
    ''' Start sets this and Stop clears it; Listen keeps its own copy, so clearing the field does
    ''' not leave the running loop reading Nothing.
    ''' </summary>
    Private _listener As HttpListener

    Friend Sub Start()
        _listener = New HttpListener()
        _listener.Prefixes.Add("http://127.0.0.1:" & Port & "/")
        _listener.Start()
        Dim t As New Thread(AddressOf Listen)
        ' A background thread does not keep the process alive once the program's other threads
        ' end.
        t.IsBackground = True
        t.Name = "Web"
        t.Start()
    End Sub

    Friend Sub [Stop]()
        ' Closing makes the GetContext call blocked in Listen throw, which ends its loop and
        ' thread.
        If _listener IsNot Nothing Then _listener.Close()
        _listener = Nothing
    End Sub

    Private Sub Listen()
        Dim listener As HttpListener = _listener
        While listener IsNot Nothing AndAlso listener.IsListening
            Dim context As HttpListenerContext
            Try
                ' GetContext blocks until a request arrives, and it throws once the listener is
                ' closed; the catch treats that as the end of listening.
                context = listener.GetContext()
            Catch
                Exit While
            End Try
            ' Each request is answered on a pool thread, so a slow function does not hold up
            ' accepting the next one.
            ThreadPool.QueueUserWorkItem(Sub() Answer(context))
        End While
    End Sub

    Private Sub Answer(ByVal context As HttpListenerContext)
        Dim response As HttpListenerResponse = context.Response
        Try
            Dim query As Specialized.NameValueCollection = context.Request.QueryString
            ' The trailing slash is trimmed and the case lowered, so "/API/" matches "/api" and
            ' the root "/" becomes the empty path handled below.
            Dim path As String = context.Request.Url.AbsolutePath.TrimEnd("/"c).ToLowerInvariant
            Select Case path
                Case "/api"
                    ' A call with no Function answers with the state XML instead.
                    If String.IsNullOrEmpty(query.Get("Function")) Then
                        Write(response, 200, "text/xml", AppState.Channels.GetState(True, False).XML)
                    ElseIf AppState.Bridge.HandleRequest(query) Then
                        Write(response, 200, "text/plain", "Function completed successfully.")
                    Else
                        Write(response, 500, "text/plain", "Function not found: " & query.Get("Function"))
                    End If
                Case "/buttonimage"
                    Dim data As Byte() = AppState.Bridge.GetButtonImage(query.Get("id"))
                    If data Is Nothing Then
                        Write(response, 404, "text/plain", "Not found")
                    Else
                        ' The image bytes are written directly rather than through Write, so the
                        ' status stays at its default and no charset is added.
                        response.ContentType = "image/jpeg"
                        response.OutputStream.Write(data, 0, data.Length)
                    End If
                Case ""
                    Dim id As String = query.Get("id")
                    If Not String.IsNullOrEmpty(id) Then
                        Dim sc As Shortcut = AppState.Bridge.FindById(id)
                        ' An unknown id and a shortcut that reports failure both answer 500.
                        If sc Is Nothing OrElse Not AppState.Bridge.ProcessShortcut(sc, True) Then
                            Write(response, 500, "text/plain", "Shortcut not run: " & id)
                        Else
                            Write(response, 200, "text/plain", "Function completed successfully.")
                        End If
                    Else
                        ' The page's style sizes each shortcut box to the thumbnail size, with its
                        ' image stretched over the box; the boxes themselves come from
                        ' BuildKeyMapText.
                        Write(response, 200, "text/html", "<!DOCTYPE html><html><head><meta charset=""utf-8""><title>Shortcuts</title><style>.shortcut{display:inline-block;width:" & ShortcutManager.ThumbnailWidth & "px;height:" & ShortcutManager.ThumbnailHeight & "px;margin:2px;vertical-align:top;background:#333 center/100% 100% no-repeat;color:#fff;cursor:pointer}</style></head><body>" & AppState.Bridge.BuildKeyMapText() & "</body></html>")
                    End If
                Case Else
                    Write(response, 404, "text/plain", "Not found")
            End Select
        Catch ex As Exception
            ' Writing the error can itself fail, for instance once part of the answer has already
            ' been sent; that failure is dropped so Finally still closes the response.
            Try
                ' A script's error is answered with its line.
                Write(response, 500, "text/plain", If(TypeOf ex Is calneRel.Scripting.ScriptingException, ex.ToString, ex.Message))
            Catch
            End Try
        Finally
            ' Closing sends the answer and frees the connection on every path, error or not.
            response.Close()
        End Try
    End Sub

    Private Shared Sub Write(ByVal response As HttpListenerResponse, ByVal status As Integer, ByVal contentType As String, ByVal text As String)
        response.StatusCode = status
        ' The charset matches the UTF-8 bytes written below.
        response.ContentType = contentType & "; charset=utf-8"
        Dim data As Byte() = Encoding.UTF8.GetBytes(text)
        response.OutputStream.Write(data, 0, data.Length)
    End Sub

End Class
