Namespace calneRel.YouTube
	''' <summary>
	''' The member names are sent and read back as they are, so they are the service's own
	''' lower-case values.
	''' </summary>
	Public Enum YTPrivacyStatus
		[public]
		[private]
		unlisted
	End Enum

	Public Enum YTBroadcastStatus
		all
		active
		completed
		upcoming
	End Enum

	Public Enum YTLifeCycleStatus
		created
		ready
		testStarting
		testing
		liveStarting
		live
		complete
		revoked
	End Enum
End Namespace
