''' <summary>
''' The type of AppState.Activators.
''' </summary>
Friend Class ActivatorStore

    ''' <summary>
    ''' The activators (controller event to function mappings) as XML.
    ''' </summary>
    Friend ActivatorsXML As String = ""

    ''' <summary>
    ''' Takes activators from XML: they replace the current ones, or with append are added to them.
    ''' </summary>
    Friend Sub LoadActivators(ByVal xml As String, ByVal append As Boolean)
        If Not append OrElse String.IsNullOrEmpty(ActivatorsXML) Then
            ActivatorsXML = xml
            Return
        End If
        Dim current As New Xml.XmlDocument
        current.LoadXml(ActivatorsXML)
        Dim added As New Xml.XmlDocument
        added.LoadXml(xml)
        For Each node As Xml.XmlNode In added.DocumentElement.ChildNodes
            current.DocumentElement.AppendChild(current.ImportNode(node, True))
        Next
        ActivatorsXML = current.OuterXml
    End Sub

End Class
