Namespace calneRel
''' <summary>
''' The main window's part in the shortcuts: the start creates the shortcut store
''' (AppState.Bridge) and the web server (AppState.WebServer); the Shortcuts button shows the desktop
''' shortcut buttons.
''' </summary>
Partial Class frmmain

    Private Sub Shortcuts_Load(sender As Object, e As EventArgs)
        If AppState.Logger Is Nothing Then AppState.Logger = New TraceLogger
        AppState.Bridge = New ShortcutManager()
        AppState.WebServer = New WebServer
        Try
            AppState.WebServer.Start()
        Catch ex As Exception
            Logger.WriteLine("WebServer", ex.ToString)
        End Try
    End Sub

    Private Sub Button33_Click(sender As Object, e As EventArgs) Handles Button33.Click
        Dim panel As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True}
        Dim form As New Form With {.Text = "Shortcuts", .Size = New Size(500, 320), .BackColor = Me.BackColor}
        form.Controls.Add(panel)
        AppState.Bridge.LayoutButtons(panel)
        form.Show(Me)
    End Sub

End Class
End Namespace
