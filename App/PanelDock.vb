''' <summary>
''' The type of AppState.Panels.
''' </summary>
Friend Class PanelDock

End Class
