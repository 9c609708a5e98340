''' <summary>
''' The undocked replay window: the multiview on top (DisplayPanel, kept at Ratio), the preview
''' strip under it (PreviewPanel), the replay panel at the bottom (ControlsPanel). Closing it
''' raises FormClose (the window hides), the Dock button FormDock, resizing the preview strip
''' PreviewResized.
''' </summary>
Friend Class frmReplayController
    Inherits Form

    Public Event FormClose As EventHandler
    Public Event FormDock As EventHandler
    Public Event PreviewResized As EventHandler

    Public ReadOnly DisplayPanel As New Panel With {.Dock = DockStyle.Fill, .BackColor = Color.Black}
    Public ReadOnly PreviewPanel As New Panel With {.Dock = DockStyle.Bottom, .Height = 120, .BackColor = Color.Black}
    Public ReadOnly ControlsPanel As New Panel With {.Dock = DockStyle.Bottom, .Height = 330}
    Private ReadOnly m_Splitter As New Splitter With {.Dock = DockStyle.Bottom}
    Private ReadOnly m_DockButton As New Button With {.Text = "Dock", .Dock = DockStyle.Top, .Height = 24}

    ''' <summary>
    ''' Width over height of the multiview.
    ''' </summary>
    Public Property Ratio As Single = 16.0F / 9.0F

    Public Sub New()
        Me.Text = "Instant Replay"
        Me.Size = New Size(1200, 900)
        Me.BackColor = Color.FromArgb(30, 30, 30)
        Me.Controls.Add(DisplayPanel)
        Me.Controls.Add(m_Splitter)
        Me.Controls.Add(PreviewPanel)
        Me.Controls.Add(ControlsPanel)
        Me.Controls.Add(m_DockButton)
        AddHandler m_DockButton.Click, Sub() RaiseEvent FormDock(Me, EventArgs.Empty)
        AddHandler m_Splitter.SplitterMoved, Sub() RaiseEvent PreviewResized(Me, EventArgs.Empty)
    End Sub

    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            RaiseEvent FormClose(Me, EventArgs.Empty)
        End If
        MyBase.OnFormClosing(e)
    End Sub

End Class

''' <summary>
''' Asks for the IDs of the events to play (Play By ID).
''' </summary>
Friend Class frmReplayEventId
    Inherits Form

    Public ReadOnly IdTextBox As New TextBox With {.Dock = DockStyle.Top}

    Public Sub New()
        Me.Text = "Play Events By ID"
        Me.ClientSize = New Size(260, 60)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Dock = DockStyle.Bottom}
        Me.Controls.Add(ok)
        Me.Controls.Add(IdTextBox)
        Me.AcceptButton = ok
    End Sub

End Class

''' <summary>
''' The docked place of the replay panel in the main window (AppState.Panels.NewPanel).
''' </summary>
Friend Class ReplayPanelHost
    Inherits Panel

    Public Sub New()
        Me.Dock = DockStyle.Bottom
        Me.Height = 330
        Me.Visible = False
    End Sub

    ''' <summary>
    ''' The host takes its window's width first: hidden, it is not laid out, and the panel's own
    ''' layout places its right-hand controls by the width it is docked at.
    ''' </summary>
    Public Sub SetContent(ByVal content As Control)
        If Me.Parent IsNot Nothing Then Me.Width = Me.Parent.ClientSize.Width
        content.Dock = DockStyle.Fill
        content.Parent = Me
    End Sub

    Public Sub Remove()
        If Me.Parent IsNot Nothing Then Me.Parent.Controls.Remove(Me)
        Me.Dispose()
    End Sub

End Class
