''' <summary>
''' The type of AppState.Encoder.
''' </summary>
Friend Class PanelDock

End Class
