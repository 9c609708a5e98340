' Stand-in for the video calls' server (www.guestlink.example): shortlink.ashx gives a call's
' password a short link that leads back to the call, servers.ashx the STUN and TURN servers a call
' may use, built from this service's settings.
Imports System.Net

''' <summary>
''' One short link a password, kept while the service runs; opened, it leads to the guest page of
''' its call. The server list names ServerHost's TURN and STUN ports.
''' </summary>
Public Class CallService
    Inherits LocalService

    Public Property ServerHost As String = "127.0.0.1"
    Public Property TurnPort As Integer = 3478
    Public Property StunPort As Integer = 10349

    Private ReadOnly _links As New Dictionary(Of String, String)

    Protected Overrides Sub Answer(context As HttpListenerContext, body As String)
        Dim password As String = context.Request.QueryString("Password")
        Dim path As String = context.Request.Url.AbsolutePath
        If path.EndsWith(".ashx") AndAlso String.IsNullOrEmpty(password) Then
            Reply(context, 400, "text/plain", "No Password")
        ElseIf path = "/servers.ashx" Then
            Reply(context, 200, "text/plain", "turn:" & ServerHost & ":" & TurnPort & "?transport=udp" & vbCrLf & "stun:" & ServerHost & ":" & StunPort)
        ElseIf path = "/shortlink.ashx" Then
            Dim id As String = _links.FirstOrDefault(Function(link) link.Value = password).Key
            If id Is Nothing Then
                id = NewId("c")
                _links(id) = password
            End If
            Reply(context, 200, "text/plain", Address & "/" & id)
        ElseIf _links.ContainsKey(path.Substring(1)) Then
            Redirect(context, Address & "/?Password=" & Uri.EscapeDataString(_links(path.Substring(1))))
        ElseIf path = "/" AndAlso Not String.IsNullOrEmpty(password) Then
            Reply(context, 200, "text/html", "<html><body>Call " & WebUtility.HtmlEncode(password) & "</body></html>")
        Else
            Reply(context, 404, "text/html", "<html><body>Not found</body></html>")
        End If
    End Sub
End Class
