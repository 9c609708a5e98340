' Carries one HTTP exchange between the code that parses a request and the handlers that answer
' it. The constructor fixes the request side once: endpoints, method, URI, raw query text and
' headers. Handlers then fill the response side: the status line, content type, cache policy,
' extra headers and body. WriteText and WriteBytes both append to the same in-memory body buffer,
' and the OutputBuffer property exposes that buffer for reading after the handler finishes.
Imports System.Net
Imports System.Collections.Specialized
Imports System.Text
Imports System.Web
Imports System.IO

Class HttpExchangeEventArgs
    Inherits EventArgs
    ''' <summary>
    ''' Requested resource.
    ''' </summary>
    Private requestUriValue As Uri
    ''' <summary>
    ''' Local address.
    ''' </summary>
    Private localEndPointValue As EndPoint
    ''' <summary>
    ''' Remote address.
    ''' </summary>
    Private remoteEndPointValue As EndPoint
    ''' <summary>
    ''' HTTP status line of the response.
    ''' </summary>
    Private statusLineValue As String = "404 Not Found"
    ''' <summary>
    ''' HTTP response body.
    ''' </summary>
    Private outputBufferValue As MemoryStream = New MemoryStream()
    ''' <summary>
    ''' MIME type of HTTP response.
    ''' </summary>
    Private contentTypeValue As String = "text/html"
    ''' <summary>
    ''' Data may be cached for two hours.
    ''' </summary>
    Private cacheControlValue As String = "max-age=7200, public"
    ''' <summary>
    ''' The constructor always overwrites this default with the method it is given.
    ''' </summary>
    Private methodValue As String = "GET"
    ''' <summary>
    ''' Holds the raw query as passed in; it is parsed only when GetQueryString is called, and a
    ''' Nothing value makes that call throw.
    ''' </summary>
    Private queryText As StringBuilder
    Private requestHeadersValue As NameValueCollection
    ''' <summary>
    ''' Empty for each new instance; handlers add response headers here, separate from the request
    ''' headers stored as passed.
    ''' </summary>
    Private customHeadersValue As NameValueCollection = New NameValueCollection()

    Public Sub New(ByVal localAddress As IPEndPoint, ByVal remoteAddress As IPEndPoint, ByVal httpMethod As String, ByVal uri As Uri, ByVal query As StringBuilder, ByVal headers As NameValueCollection)
        requestUriValue = uri
        localEndPointValue = localAddress
        remoteEndPointValue = remoteAddress
        methodValue = httpMethod
        queryText = query
        requestHeadersValue = headers
    End Sub

    Public ReadOnly Property RequestUri As Uri
        Get
            Return requestUriValue
        End Get

    End Property
    Public ReadOnly Property RequestHeaders As System.Collections.Specialized.NameValueCollection
        Get
            Return requestHeadersValue
        End Get
    End Property
    Public ReadOnly Property CustomHeaders As NameValueCollection
        Get
            Return Me.customHeadersValue
        End Get
    End Property

    ''' <summary>
    ''' Reparses the text on each call and returns a new collection, so changes to it do not
    ''' persist; repeated keys are grouped, e.g. "a=1&amp;a=2" gives "1,2" for a.
    ''' </summary>
    Public Function GetQueryString() As NameValueCollection
        Return System.Web.HttpUtility.ParseQueryString(queryText.ToString())
    End Function

    ''' <summary>
    ''' The field is typed EndPoint but is only set from the constructor's IPEndPoint argument, so
    ''' the conversion holds.
    ''' </summary>
    Public ReadOnly Property LocalEndPoint As System.Net.IPEndPoint
        Get
            Return localEndPointValue
        End Get
    End Property
    Public ReadOnly Property RemoteEndPoint As System.Net.IPEndPoint
        Get
            Return remoteEndPointValue
        End Get
    End Property
    Public Property CacheControl As String
        Get
            Return cacheControlValue
        End Get
        Set(ByVal value As String)
            cacheControlValue = value
        End Set

    End Property

    Public ReadOnly Property Method As String
        Get
            Return methodValue
        End Get
    End Property

    Public Property StatusLine As String
        Get
            Return statusLineValue
        End Get
        Set(ByVal value As String)
            statusLineValue = value
        End Set
    End Property

    Public ReadOnly Property OutputBuffer As MemoryStream
        Get
            Return outputBufferValue
        End Get
    End Property

    Public Property ContentType As String
        Get
            Return contentTypeValue
        End Get
        Set(ByVal value As String)
            contentTypeValue = value
        End Set

    End Property

    Public Sub WriteText(ByVal text As String)
        ' The writer is flushed but not disposed, which keeps the buffer open; text is UTF-8
        ' encoded and appended at the stream's current position.
        Dim writer As StreamWriter = New StreamWriter(outputBufferValue)
        writer.Write(text)
        writer.Flush()
    End Sub

    Public Sub WriteBytes(ByVal data As Byte())
        ' Appends the whole array after any earlier output; Nothing throws.
        outputBufferValue.Write(data, 0, data.Length)
    End Sub
End Class
