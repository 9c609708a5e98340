' Read-only view of a live broadcast XML node; each property looks up one element by name through
' the base class and returns its text, or Nothing when it is absent.
Namespace calneRel.YouTube

	Public Class YouTubeLiveBroadcast
		Inherits YouTubeObject

		Sub New(
			x As Xml.XmlNode)
			MyBase.New(x)

		End Sub

		ReadOnly Property BoundStreamID As String
			Get
				Return GetValue("boundStreamId")
			End Get
		End Property

		ReadOnly Property Title As String
			Get
				Return GetValue("title")
			End Get
		End Property

		ReadOnly Property LifeCycleStatus As String
			Get
				Return GetValue("status/lifeCycleStatus")
			End Get
		End Property

		ReadOnly Property IsDefaultBroadcast As Boolean
			Get
				' Missing, empty or non-boolean text all yield False rather than an error.
				Dim StringValue As String = GetValue("isDefaultBroadcast")
				If Not String.IsNullOrEmpty(StringValue) Then
					Dim BoolValue As Boolean = False
					If Boolean.TryParse(StringValue, BoolValue) Then
						Return BoolValue
					End If
				End If
				Return False
			End Get
		End Property

		ReadOnly Property LiveChatId As String
			Get
				Return GetValue("liveChatId")
			End Get
		End Property

	End Class

End Namespace
