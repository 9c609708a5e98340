' Plain data holders for a broadcast and its paired stream; the broadcast's ToString builds a list
' label from the title plus the start time.
Namespace calneRel.YouTube

	Public Class YouTubeBroadcast

		Public BroadcastId As String
		Public Title As String
		Public StartTime As Date
		Public PrivacyStatus As YTPrivacyStatus
		Public BoundStreamId As String
		Public LiveCycleStatus As YTLifeCycleStatus
		Public LiveChatId As String

		Public Overrides Function ToString() As String
			' A start time more than ten years in the past, such as an unset Date, shows the title
			' alone.
			If StartTime < Now.AddYears(-10) Then
				Return Title 'Prevents showing the bogus 1970 date
			Else
				Return Title & " - " & StartTime.ToString("yyyy-MM-dd HH:mm:ss")
			End If
		End Function
	End Class

	Public Class YouTubeBroadcastAndStream
		Public Broadcast As YouTubeBroadcast
		Public Stream As YouTubeStream
	End Class
End Namespace
