' Holds the settings for one SRT connection as public, mutable fields, and compares two instances
' field by field so callers can tell whether anything has changed.
Namespace calneRel
Public Class SRTSettings
	Public Type As zaldeTix.SRTConnectionType
	Public Source As System.Net.IPEndPoint
	Public Destination As System.Net.IPEndPoint
	Public LatencyMS As Integer
	Public PassPhrase As String
	Public KeyLengthBytes As Integer
	Public VideoCodec As zaldeTix.TSCodec
	Public VideoBandwidth As Integer
	Public AudioBandwidth As Integer
	Public HardwareEncoder As Boolean
	Public HWLowPower As Boolean
	Public StreamID As String

	''' <summary>
	''' Returns True only when obj is an SRTSettings whose twelve fields all match. Strings use VB's
	''' = operator, so Nothing and an empty string count as equal, and endpoints go through EPComp.
	''' </summary>
	Public Overrides Function Equals(obj As Object) As Boolean
		If obj IsNot Nothing AndAlso TypeOf obj Is SRTSettings Then
			Dim s As SRTSettings = obj
			If s.Type = Type _
			AndAlso EPComp(s.Source, Source) _
			AndAlso EPComp(s.Destination, Destination) _
			AndAlso s.LatencyMS = LatencyMS _
			AndAlso s.PassPhrase = PassPhrase _
			AndAlso s.KeyLengthBytes = KeyLengthBytes _
			AndAlso s.VideoCodec = VideoCodec _
			AndAlso s.VideoBandwidth = VideoBandwidth _
			AndAlso s.AudioBandwidth = AudioBandwidth _
			AndAlso s.HardwareEncoder = HardwareEncoder _
			AndAlso s.StreamID = StreamID _
			AndAlso s.HWLowPower = HWLowPower Then
				'All settings are the same, so they're equal
				Return True
			End If
		End If
		Return False
	End Function

	''' <summary>
	''' Two missing endpoints match and a single missing one does not. Otherwise endpoints match
	''' when their text forms, address plus port, are equal.
	''' </summary>
	Private Function EPComp(a As System.Net.IPEndPoint, b As System.Net.IPEndPoint) As Boolean
		If a Is Nothing And b Is Nothing Then Return True
		If a Is Nothing And b IsNot Nothing Then Return False
		If b Is Nothing And a IsNot Nothing Then Return False
		' Reached only when both endpoints are present, so ToString cannot be called on Nothing.
		If a.ToString = b.ToString Then Return True
		Return False
	End Function
End Class

End Namespace
