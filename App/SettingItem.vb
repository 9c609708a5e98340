''' <summary>
''' The stored settings of one SRT output slot (AppState.StreamSettings.GetStreamSetting). Index is the
''' zero-based slot the item is stored under; bandwidths are in bits per second.
''' </summary>
Public Class SettingItem
    Public Index As Integer
    Public IsEnabled As Boolean
    Public Type As SRTType = SRTType.Listener
    Public Hostname As String = ""
    Public Port As Integer
    Public LatencyMS As Integer = 1000
    Public PassPhrase As String = ""
    Public KeySize As Integer = 16
    Public StreamID As String = ""
    Public VideoCodec As SRTVideoCodec = SRTVideoCodec.H264
    Public VideoBandwidth As Integer = 4000000
    Public AudioBandwidth As Integer = 128000
    Public Hardware As Boolean
    Public LowPower As Boolean

    ''' <summary>
    ''' A copy, so that a caller's changes take effect only through SetStreamSetting.
    ''' </summary>
    Public Function Clone() As SettingItem
        Return CType(Me.MemberwiseClone(), SettingItem)
    End Function
End Class
