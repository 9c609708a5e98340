' The replay part of AppState.ShaderSettings: a shader's settings to and from XML.
Partial Friend Class ShaderSettingsXml

    ''' <summary>
    ''' Loads the shader's settings from the node's attributes (replacing them with replace set).
    ''' </summary>
    Friend Sub ReadSettings(ByVal shader As VideoShader2, ByVal node As Xml.XmlNode, ByVal replace As Boolean)
        If replace Then shader.Settings.Clear()
        If node Is Nothing OrElse node.Attributes Is Nothing Then Return
        For Each attribute As Xml.XmlAttribute In node.Attributes
            shader.Settings(attribute.Name) = attribute.Value
        Next
    End Sub

    ''' <summary>
    ''' Writes the shader's settings as attributes of the node.
    ''' </summary>
    Friend Sub WriteSettings(ByVal shader As VideoShader2, ByVal node As Xml.XmlNode)
        For Each pair As KeyValuePair(Of String, String) In shader.Settings
            Dim attribute As Xml.XmlAttribute = node.OwnerDocument.CreateAttribute(pair.Key)
            attribute.Value = pair.Value
            node.Attributes.Append(attribute)
        Next
    End Sub

End Class
