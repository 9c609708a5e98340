' Base for the XML-backed views, holding a private copy of the node whose element text the derived
' properties read.
Imports System.Xml

Namespace calneRel.YouTube

	Public MustInherit Class YouTubeObject

		Dim m_node As XmlNode

		Sub New(
		x As Xml.XmlNode)

			m_node = x.Clone

		End Sub

		Protected Function GetValue(
		name As String) As String

			' The // path searches the detached clone at any depth and takes the first match in
			' document order.
			Dim n As Xml.XmlNode = m_node.SelectSingleNode("//" & name)
			If n Is Nothing Then
				Return Nothing
			Else
				Return n.InnerText
			End If

		End Function

		ReadOnly Property ID As String
			Get
				Return GetValue("id")
			End Get
		End Property

	End Class

End Namespace
