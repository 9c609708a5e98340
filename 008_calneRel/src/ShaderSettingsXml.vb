''' <summary>
''' The type of AppState.Scheduler.
''' </summary>
Friend Class ShaderSettingsXml

End Class
