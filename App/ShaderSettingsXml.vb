''' <summary>
''' The type of AppState.ShaderSettings.
''' </summary>
Friend Class ShaderSettingsXml

End Class
