' Converts between JSON text and XmlDocument using the framework's JSON-to-XML mapping. In that
' mapping the top object becomes an element named root, and each key becomes a child element.
' ExtractValueFromJson builds on ConvertToXML to pull out one value, and ConvertToJSON runs the
' mapping in reverse.
Imports System.IO
Imports System.Runtime.Serialization.Json
Imports System.Text
Imports System.Xml

Namespace calneRel.Facebook
Public Class FBJSON

    Public Shared Function ConvertToXML(jsonData As String) As XmlDocument
        'https://stackoverflow.com/questions/17661919/how-to-parse-json-with-net
        Dim bytes As Byte() = Encoding.UTF8.GetBytes(jsonData)
        Dim quotas = New XmlDictionaryReaderQuotas()
        Dim JReader As XmlDictionaryReader = JsonReaderWriterFactory.CreateJsonReader(bytes, quotas)
        Dim x As New XmlDocument()
        x.Load(JReader)
        Return x
    End Function

    Public Shared Function ConvertToJSON(xml As String) As String
        Dim obj As String = ""
        Using memStream = New MemoryStream()
            Dim JWriter As XmlDictionaryWriter = JsonReaderWriterFactory.CreateJsonWriter(memStream)
            Dim x As New XmlDocument()
            x.XmlResolver = Nothing
            x.LoadXml(xml)
            x.Save(JWriter)
            JWriter.Flush()

            ' Rewind so that ReadToEnd sees the bytes the writer just produced; left at the end of
            ' the stream, it would return an empty string.
            memStream.Position = 0
            Using reader = New StreamReader(memStream)
                obj = reader.ReadToEnd()
            End Using
        End Using
        Return obj
    End Function

    ''' <summary>
    ''' The text of the first key of that name at any depth, or Nothing when the key is missing or
    ''' the text is not JSON.
    ''' </summary>
    Public Shared Function ExtractValueFromJson(jsonData As String, key As String) As String
        Try
            ' The key goes straight into the XPath, so it must be a valid element name. "//" picks
            ' the first match in document order, so "id" in {"a":{"id":"1"},"id":"2"} returns "1".
            Dim node As XmlNode = ConvertToXML(jsonData).SelectSingleNode("//" & key)
            If node IsNot Nothing Then Return node.InnerText
        Catch ex As XmlException
        End Try
        Return Nothing
    End Function
End Class
End Namespace
