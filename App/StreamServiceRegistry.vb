Imports System.IO
Imports System.Xml
''' <summary>
''' The streaming providers the program holds, created by name from their &lt;provider&gt; nodes in
''' the saved list (Path), each with its state and the channel list its settings returned. Every
''' change is saved at once.
''' </summary>
Friend NotInheritable Class StreamServiceRegistry

    ''' <summary>
    ''' Provider name and class. A class this build leaves out is skipped.
    ''' </summary>
    Private Shared ReadOnly Kinds As String(,) = {{"YouTube", "YouTubeStreamService"}, {"Twitter", "calneRel.Twitter.StreamSession"}}

    Friend Shared Path As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "calneRel", "StreamingProviders.xml")

    Private Shared _providers As List(Of StreamServiceBase)
    Private Shared ReadOnly _channels As New Dictionary(Of StreamServiceBase, String)

    Friend Shared ReadOnly Property Providers As List(Of StreamServiceBase)
        Get
            If _providers Is Nothing Then Load()
            Return _providers
        End Get
    End Property

    ''' <summary>
    ''' Creates every provider again from the saved list; a provider missing from it starts empty.
    ''' </summary>
    Friend Shared Sub Load()
        Dim saved As New XmlDocument
        If File.Exists(Path) Then saved.Load(Path)
        _providers = New List(Of StreamServiceBase)
        _channels.Clear()
        For i As Integer = 0 To Kinds.GetUpperBound(0)
            Dim type As Type = GetType(StreamServiceRegistry).Assembly.GetType(Kinds(i, 1))
            If type Is Nothing Then Continue For
            Dim node As XmlNode = saved.SelectSingleNode("providers/provider[@name='" & Kinds(i, 0) & "']")
            If node Is Nothing Then
                node = saved.CreateElement("provider")
                node.Attributes.Append(saved.CreateAttribute("name")).Value = Kinds(i, 0)
            End If
            Dim provider As StreamServiceBase = CType(Activator.CreateInstance(type, node), StreamServiceBase)
            Dim state As XmlNode = node.SelectSingleNode("state")
            provider.State = If(state IsNot Nothing, state.InnerText, "")
            Dim channels As XmlNode = node.SelectSingleNode("channels")
            If channels IsNot Nothing Then _channels(provider) = channels.OuterXml
            _providers.Add(provider)
        Next
    End Sub

    Friend Shared Sub Save()
        Dim doc As New XmlDocument
        Dim root As XmlNode = doc.AppendChild(doc.CreateElement("providers"))
        For Each provider As StreamServiceBase In Providers
            Dim node As XmlNode = root.AppendChild(doc.CreateElement("provider"))
            node.Attributes.Append(doc.CreateAttribute("name")).Value = provider.Name
            node.AppendChild(doc.CreateElement("state")).InnerText = provider.State
            If _channels.ContainsKey(provider) Then
                Dim channels As New XmlDocument
                channels.LoadXml(_channels(provider))
                node.AppendChild(doc.ImportNode(channels.DocumentElement, True))
            End If
        Next
        Directory.CreateDirectory(IO.Path.GetDirectoryName(Path))
        doc.Save(Path)
    End Sub

    ''' <summary>
    ''' Opens the provider's settings with its channel list and keeps the list they return.
    ''' </summary>
    Friend Shared Sub Configure(provider As StreamServiceBase)
        Dim channels As String = Nothing
        _channels.TryGetValue(provider, channels)
        _channels(provider) = provider.Configure(provider.Name, channels)
        Save()
    End Sub

    ''' <summary>
    ''' Starts streaming through the provider on its first channel: the provider is told its output
    ''' is active, then Start puts the address and key on the request.
    ''' </summary>
    Friend Shared Function Start(provider As StreamServiceBase) As ChannelRequest
        If Not provider.CanStart Then
            Throw New InvalidOperationException("Please configure the stream first by clicking " & provider.Info.Caption & ".")
        End If
        Dim request As New ChannelRequest
        If _channels.ContainsKey(provider) Then
            Dim channels As New XmlDocument
            channels.LoadXml(_channels(provider))
            Dim channel As XmlNode = channels.SelectSingleNode("channels/channel/@name")
            If channel IsNot Nothing Then request.Channel = channel.Value
        End If
        Try
            provider.OnActiveChanged(request, True)
            provider.Start(request)
        Finally
            Save()
        End Try
        Return request
    End Function

    Friend Shared Sub [Stop](provider As StreamServiceBase, request As ChannelRequest)
        Try
            provider.OnActiveChanged(request, False)
        Finally
            Save()
        End Try
    End Sub

End Class
