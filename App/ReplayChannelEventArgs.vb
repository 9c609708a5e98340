''' <summary>
''' Event data for channel events, held in plain public fields; the channel drop handler fills only
''' Index, Channels and Target.
''' </summary>
Friend Class ReplayChannelEventArgs
    Inherits EventArgs

    Public Channels As ChannelInfo()
    Public IsAll As Boolean
    Public Delay As Long
    Public IsPinned As Boolean
    Public IsAudible As Boolean
    Public IsVisible As Boolean
    Public IsEnabled As Boolean
    Public Scale As Double
    Public Index As Integer
    Public Count As Integer
    Public Duration As Long
    Public Target As ChannelInfo
End Class
