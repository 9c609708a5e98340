' Read-only view of a live stream node that exposes the stream name and ingestion address text.
Namespace calneRel.YouTube

	Public Class YouTubeLiveStream : Inherits YouTubeObject

		Sub New(
			x As Xml.XmlNode)
			MyBase.New(x)

		End Sub

		ReadOnly Property StreamName As String
			Get
				Return GetValue("streamName")
			End Get
		End Property

		ReadOnly Property IngestionAddress As String
			Get
				Return GetValue("ingestionAddress")
			End Get
		End Property

	End Class

End Namespace
