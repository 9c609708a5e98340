Imports System.Xml
''' <summary>
''' An online streaming provider. The registry creates each one from its &lt;provider name="..."&gt;
''' node and then restores State; Configure opens the provider's settings and returns its channel
''' list, Start fills the request with the address and key to stream to.
''' </summary>
Friend MustInherit Class StreamServiceBase
    ''' <summary>
    ''' The channel of the request being handled; a provider keeps it across its calls and hands it
    ''' back on the request.
    ''' </summary>
    Protected ActiveChannel As String
    Friend ReadOnly Name As String

    Sub New(node As XmlNode)
        Name = node.Attributes("name").Value
    End Sub

    Public Overridable Sub OnActiveChanged(request As ChannelRequest, active As Boolean)
    End Sub

    Public MustOverride Function Configure(name As String, value As String) As String

    Public MustOverride Function Start(request As ChannelRequest) As Boolean

    Public Overridable ReadOnly Property CanStart As Boolean
        Get
            Return True
        End Get
    End Property

    Public MustOverride Property State As String

    ''' <summary>
    ''' A new ProviderSettings each time, so a provider can change its copy; the caption defaults to
    ''' "Name Settings".
    ''' </summary>
    Public Overridable ReadOnly Property Info As ProviderSettings
        Get
            Dim settings As New ProviderSettings
            settings.Caption = Name & " Settings"
            settings.d = True
            settings.e = True
            settings.h = True
            settings.i = True
            Return settings
        End Get
    End Property
End Class
