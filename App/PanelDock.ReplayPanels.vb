' The replay part of AppState.Panels: the docked panels under the main window's inputs.
Partial Friend Class PanelDock

    ''' <summary>
    ''' A new docked panel in the main window, hidden until shown.
    ''' </summary>
    Public Function NewPanel() As ReplayPanelHost
        Dim panel As New ReplayPanelHost()
        Me.DockPanel(panel)
        Return panel
    End Function

    Public Sub DockPanel(ByVal panel As ReplayPanelHost)
        Dim form As calneRel.frmmain = AppHost.MainForm
        If form IsNot Nothing AndAlso panel.Parent IsNot form Then form.Controls.Add(panel)
    End Sub

    Public Sub ShowPanel(ByVal panel As ReplayPanelHost)
        panel.Visible = True
        panel.BringToFront()
    End Sub

    Public Function IsPanelVisible(ByVal panel As ReplayPanelHost) As Boolean
        Return panel IsNot Nothing AndAlso panel.Visible AndAlso panel.Parent IsNot Nothing
    End Function

    Public Sub RefreshPanels()
        Dim form As calneRel.frmmain = AppHost.MainForm
        If form IsNot Nothing Then form.PerformLayout()
    End Sub

End Class
