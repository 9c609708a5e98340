' Parses JSON text into an XmlDocument. It encodes the text as UTF-8 and reads it through the
' framework's JSON-to-XML reader.
Imports System.Text
Imports System.Runtime.Serialization.Json
Imports System.Xml

Namespace calneRel.Twitter
Public Class JSON
    Public Shared Function ConvertToXML(ByVal jsonData As String) As XmlDocument
        Dim jsonBytes() As Byte = Encoding.UTF8.GetBytes(jsonData)
        ' Default quotas cap sizes such as depth and string length, so larger input fails to load.
        Dim quotas As New XmlDictionaryReaderQuotas
        Dim jsonReader As XmlDictionaryReader = JsonReaderWriterFactory.CreateJsonReader(jsonBytes, quotas)

        Dim xml As New XmlDocument
        xml.Load(jsonReader)
        Return (xml)
    End Function
End Class
End Namespace
