' Plain data holder for a stream's identifier, ingestion address and name.
Namespace calneRel.YouTube
	Public Class YouTubeStream
		Public StreamId As String
		Public IngestionAddress As String
		Public StreamName As String
	End Class
End Namespace
