' Exception types for YouTube failures; the JSON variant turns an error response body into a
' readable Message.
Namespace calneRel.YouTube

	Public Class YouTubeException
		Inherits Exception
		Sub New(message As String)
			MyBase.New(message)
		End Sub
	End Class

	Public Class YouTubeJSONException
		Inherits Exception

		Const ERROR_DESCRIPTION As String = "error_description"
		Const JSON_ERROR As String = """error"""
		Const JSON_MESSAGE As String = "message"

		Dim m_ErrorMessage As String = "Unknown Error"


		''' <summary>
		''' Message preference is the error_description value first, then the message value when an
		''' "error" key appears, then the raw response; a null response keeps "Unknown Error".
		''' </summary>
		Sub New(response As String)
			If response IsNot Nothing Then
				m_ErrorMessage = response

				Dim v As String = JsonXmlConverter.ExtractValueFromJson(response, ERROR_DESCRIPTION)
				If Not String.IsNullOrEmpty(v) Then
					m_ErrorMessage = v
				ElseIf response.Contains(JSON_ERROR) Then
					v = JsonXmlConverter.ExtractValueFromJson(response, JSON_MESSAGE)
					If Not String.IsNullOrEmpty(v) Then
						m_ErrorMessage = v
					End If
				End If
			End If
		End Sub

		Public Overrides ReadOnly Property Message As String
			Get
				Return m_ErrorMessage

			End Get
		End Property

		Function IsError(response As String)
			' True when either error marker occurs anywhere in the text, with no JSON parsing.
			If response.Contains(ERROR_DESCRIPTION) Or response.Contains(JSON_ERROR) Then
				Return True
			Else
				Return False
			End If
		End Function
	End Class
End Namespace
