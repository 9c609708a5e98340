' Stores a video codec with video and audio bit rates, fixed at construction and exposed
' read-only, and builds a label of the codec, the video rate, then AAC and the audio rate;
' ToString returns that label.
Namespace calneRel
Public Class SRTQuality
	Private _video_codec As SRTVideoCodec
	Private _video_bandwidth As Integer
	Private _audio_bandwidth As Integer

	Public Sub New(vc As SRTVideoCodec, vb As Integer, ab As Integer)
		_video_codec = vc
		_audio_bandwidth = ab
		_video_bandwidth = vb
	End Sub

	Public ReadOnly Property DisplayName As String
		Get
			Return _video_codec.ToString & " " & BandwidthStr(_video_bandwidth) & " AAC " & BandwidthStr(_audio_bandwidth)
		End Get
	End Property

	''' <summary>
	''' Values of one million or more show in mbps and others in kbps, rounded to two places:
	''' 2500000 gives 2.5mbps and 128000 gives 128kbps.
	''' </summary>
	Private Function BandwidthStr(a As Integer) As String
		If a >= 1000000 Then Return Math.Round(a / 1000000, 2) & "mbps"
		Return Math.Round(a / 1000, 2) & "kbps"
	End Function

	Public Overrides Function ToString() As String
		Return DisplayName
	End Function

	Public ReadOnly Property VideoCodec As SRTVideoCodec
		Get
			Return _video_codec
		End Get
	End Property

	Public ReadOnly Property VideoBandwidth As Integer
		Get
			Return _video_bandwidth
		End Get
	End Property

	Public ReadOnly Property AudioBandwidth As Integer
		Get
			Return _audio_bandwidth
		End Get
	End Property
End Class
End Namespace
