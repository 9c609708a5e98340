' Read-only view of one live chat message node, exposing its type, text, author details and
' publish time as raw strings taken from the cloned XML.
Namespace calneRel.YouTube

	Public Class YouTubeLiveChatMessage : Inherits YouTubeObject

		Sub New(
			x As Xml.XmlNode)
			MyBase.New(x)

		End Sub

		ReadOnly Property MessageType As String
			Get
				Return GetValue("snippet/type")
			End Get
		End Property

		''' <summary>
		''' Only the type textMessageEvent counts; a missing type or any other event type returns
		''' False.
		''' </summary>
		Function IsTextMessage() As Boolean
			Dim s As String = MessageType
			If Not String.IsNullOrEmpty(s) Then
				Select Case s
					Case "textMessageEvent"
						Return True
				End Select
			End If
			Return False
		End Function

		ReadOnly Property DisplayMessage As String
			Get
				Return GetValue("snippet/displayMessage")
			End Get
		End Property

		ReadOnly Property DisplayName As String
			Get
				Return GetValue("authorDetails/displayName")
			End Get
		End Property

		ReadOnly Property ProfileImageUrl As String
			Get
				Return GetValue("authorDetails/profileImageUrl")
			End Get
		End Property

		''' <summary>
		''' Returned unparsed, so callers must convert the text themselves.
		''' </summary>
		ReadOnly Property PublishedAt As String
			Get
				Return GetValue("publishedAt")
			End Get
		End Property

	End Class
End Namespace
