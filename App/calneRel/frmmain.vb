Namespace calneRel
Partial Class frmmain

    ''' <summary>
    ''' Holds the designer-made components; Dispose releases them only when called with disposing
    ''' set to True.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents tVideoFormat As ToolStripStatusLabel
    ''' <summary>
    ''' UpdateAlerts puts the texts of the active alerts here, joined by two spaces, and writes an
    ''' empty string when none is active.
    ''' </summary>
    Friend WithEvents tAlert As ToolStripStatusLabel
    Friend WithEvents lblGPUMemTitle As ToolStripStatusLabel
    Friend WithEvents lblGPUMemValue As ToolStripStatusLabel
    Friend WithEvents tPlayList As TableLayoutPanel
    Friend WithEvents cmdPlayListSetup As StyledButton
    ''' <summary>
    ''' Each time this menu opens, the SRT entries under SRTToolStripMenuItem are rebuilt from
    ''' AppState.Channel.
    ''' </summary>
    Friend WithEvents cmOutputSettings As ContextMenuStrip
    Friend WithEvents AUX2ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Output3ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Output4ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SRTToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OutputNDISettingsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SettingsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents tMultiCorder As TableLayoutPanel
    Friend WithEvents cmdMultiCorderStartStop As StyledButton
    Friend WithEvents cmdMultiCorderSetup As StyledButton
    Friend WithEvents tStreaming As TableLayoutPanel
    Friend WithEvents cmdStreaming As PresetButton
    Friend WithEvents cmStream As ContextMenuStrip
    Friend WithEvents cmdStreamingSetup As StyledButton
    Friend WithEvents tExternal As TableLayoutPanel
    Friend WithEvents cmdExternal As StyledButton
    Friend WithEvents tRecording As TableLayoutPanel
    Friend WithEvents tLeft As TableLayoutPanel
    ''' <summary>
    ''' Filled once at load: Blank and SRT first, then the Mix and Video Call entries.
    ''' </summary>
    Friend WithEvents cmAddInput As ContextMenuStrip
    Friend WithEvents tBottomRight As TableLayoutPanel
    Friend WithEvents cmdDataSources As StyledButton
    Friend WithEvents cmdStatistics As StyledButton
    Friend WithEvents pctRGBPreview As PictureBox
    Friend WithEvents pctSafeAreaPreview As PictureBox
    Friend WithEvents pctOutputSettings As PictureBox
    Friend WithEvents cmdNextM As StyledButton
    Friend WithEvents pPaddingMainLeft As Panel
    Friend WithEvents pPaddingMainRight As Panel
    Friend WithEvents pProductionClocks As PictureBox
    Friend WithEvents pOverlay As Panel
    Friend WithEvents cmdO1 As StyledButton
    Friend WithEvents cmdO4 As StyledButton
    Friend WithEvents cmdO2 As StyledButton
    Friend WithEvents cmdO3 As StyledButton
    Friend WithEvents cmFade As ContextMenuStrip
    Friend WithEvents cmFade2 As ContextMenuStrip
    Friend WithEvents cmFade4 As ContextMenuStrip
    Friend WithEvents cmdNext As StyledButton
    Friend WithEvents pPaddingPreviewRight As Panel
    Friend WithEvents pPaddingPreviewLeft As Panel
    Friend WithEvents cmdSettings As PresetButton
    Friend WithEvents cmSettings As ContextMenuStrip
    Friend WithEvents cmdUndo As StyledButton
    Friend WithEvents lblPreset As CaptionLabel
    Friend WithEvents cmPreset As ContextMenuStrip
    Friend WithEvents cmFullscreen As ContextMenuStrip
    Friend WithEvents Display1ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Display2ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents pTopRight As Panel
    ''' <summary>
    ''' UpdateStreamExtRec hides this button while SRT is disabled and colours it on each refresh
    ''' tick; a click opens the quality dialog for the first SRT setting.
    ''' </summary>
    Friend WithEvents pctSRT As StyledButton
    Friend WithEvents pctStream3 As StyledButton
    Friend WithEvents pctStream2 As StyledButton
    Friend WithEvents pctRec As StyledButton
    Friend WithEvents pctExt As StyledButton
    Friend WithEvents pctStream As StyledButton
    Friend WithEvents pctSolo As StyledButton
    ''' <summary>
    ''' Besides any designer tips, StreamProvider_Click puts the active stream's provider and
    ''' address on cmdStreaming here, and clears it when streaming stops.
    ''' </summary>
    Friend WithEvents MainToolTip As ToolTip
    Friend WithEvents cmOutputs As ContextMenuStrip
    Friend WithEvents pInputsLayout As Panel
    Friend WithEvents pInputHolder As ScrollPanel
    Friend WithEvents audioMixerSplitter As UISplitter
    Friend WithEvents pAudioMixerHolder As Panel
    Friend WithEvents pMixer As ScrollPanel
    Friend WithEvents pAudioDockHolder As Panel
    Friend WithEvents cmdUndock As StyledButton
    Friend WithEvents pInputTabs As Panel
    Friend WithEvents pConfirm As Panel
    Friend WithEvents cmdConfirmNo As StyledButton
    Friend WithEvents cmdConfirmYes As StyledButton
    Friend WithEvents lblConfirm As Label
    Friend WithEvents cmdList As StyledButton
    Friend WithEvents cmdReplay As StyledButton
    Friend WithEvents cmdInputsBlue As StyledButton
    Friend WithEvents cmdInputsPurple As StyledButton
    Friend WithEvents cmdInputsAqua As StyledButton
    Friend WithEvents cmdInputsOrange As StyledButton
    Friend WithEvents cmdInputsGreen As StyledButton
    Friend WithEvents cmdInputsRed As StyledButton
    Friend WithEvents cmdInputsAll As StyledButton
    Friend WithEvents pTabsAndInputs As Panel
    Friend WithEvents cmDataSources As ContextMenuStrip
    Friend WithEvents DataSourcesManagerToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CalneRelSocialToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnuGT As ToolStripMenuItem
    Friend WithEvents CalneRelTitleDesignerToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CalneRelVideoToolsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnuMediaConverter As ToolStripMenuItem
    Friend WithEvents CalneRelDiagnosticsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CalneRelNDIConfigToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents cmSafeAreas As ContextMenuStrip
    Friend WithEvents cmWaveform As ContextMenuStrip
    Friend WithEvents pctPreviewSettings As PictureBox
    Friend WithEvents inputSplitter As UIColorSplitter
    Friend WithEvents cmdInputsSearch As StyledButton

    ''' <summary>
    ''' InitializeComponent builds the controls; frmmain_Load fills the menus and enables the window
    ''' afterwards.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list (its timers stop).
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base form is disposed even if disposing the components
        ' throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' The designer leaves the window disabled until the start has run: the inputs and render
    ''' host first, as the shortcuts and outputs use them.
    ''' </summary>
    Private Sub frmmain_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The load steps run in a fixed order from this one handler. RefreshTimer is started
        ' twice, by LoadSrt and LoadAlerts, which leaves a single running timer whose Tick reaches
        ' both tick handlers.
        frmmain_LoadInputs(sender, e)
        Shortcuts_Load(sender, e)
        frmmain_LoadSrt(sender, e)
        frmmain_LoadAlerts(sender, e)
        ' This line is reached only if every step above returned without throwing.
        Me.Enabled = True
    End Sub

    Private Sub cmdDataSources_Click(sender As Object, e As EventArgs) Handles cmdDataSources.Click
        ' The menu opens just under the button, at its bottom-left corner.
        cmDataSources.Show(cmdDataSources, 0, cmdDataSources.Height)
    End Sub

    Private Sub CalneRelTitleDesignerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CalneRelTitleDesignerToolStripMenuItem.Click
        ' The path is built from the application's start folder, so the executable must sit beside
        ' the program.
        Process.Start(IO.Path.Combine(Application.StartupPath, "vMixTitleDesigner.exe"))
    End Sub

    Private Sub cmdSettings_Click(sender As Object, e As EventArgs) Handles cmdSettings.Click
        ShowSettings(Nothing)
    End Sub

    Private Sub OutputNDISettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OutputNDISettingsToolStripMenuItem.Click
        ' This item and the Settings item below open the settings window at the same page name.
        ShowSettings("Outputs / NDI / SRT")
    End Sub

    Private Sub SettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SettingsToolStripMenuItem.Click
        ShowSettings("Outputs / NDI / SRT")
    End Sub

    ''' <summary>
    ''' Opens the settings window at the page of that name (Nothing: its first page).
    ''' </summary>
    Private Sub ShowSettings(ByVal page As String)
        ' ShowDialog blocks until the window closes, and Using then disposes it, so each call gets
        ' a new window.
        Using frm As New frmSettings
            ' Set before ShowDialog, so the window has the page name before it is shown.
            frm.SelectedMenu = page
            frm.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' One handler serves both playlist setup buttons.
    ''' </summary>
    Private Sub Button32_Click(sender As Object, e As EventArgs) Handles Button32.Click, cmdPlayListSetup.Click
        Using frm As New frmPlayListOpen
            frm.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' Lists the names of the playlists saved with the document.
    ''' </summary>
    Friend Sub RefreshPlaylistList(ByVal lst As ListBox)
        ' Clearing first keeps repeated calls from adding the names again. Two playlists with the
        ' same name show as two equal entries.
        lst.Items.Clear()
        For Each pl As PlayList In CurrentDoc.PlayLists
            lst.Items.Add(pl.Name)
        Next
    End Sub

    Private Sub Button24_Click(sender As Object, e As EventArgs) Handles Button24.Click
        Using frm As New frmAudioSettings
            frm.ShowDialog(Me)
        End Using
    End Sub

    ' Online streaming: the Stream setup button lists the providers' settings, the Stream button's
    ' menu starts streaming through one of them and stops it again.
    Friend cmStreamingSetup As New ContextMenuStrip
    ''' <summary>
    ''' The provider now streaming, or Nothing when none is. cmStream_Opening ticks the menu item
    ''' whose provider is this same object.
    ''' </summary>
    Private _streamProvider As StreamServiceBase
    ''' <summary>
    ''' The request returned by Start, handed back to Stop when that provider is stopped.
    ''' </summary>
    Private _streamRequest As ChannelRequest

    Private Sub cmdStreamingSetup_Click(sender As Object, e As EventArgs) Handles cmdStreamingSetup.Click
        ' The menu is rebuilt on every click, so it follows the registry's current providers.
        cmStreamingSetup.Items.Clear()
        For Each provider As StreamServiceBase In StreamServiceRegistry.Providers
            Dim item As ToolStripItem = cmStreamingSetup.Items.Add(provider.Info.Caption)
            ' The Tag carries the provider, so one shared handler can tell which item was clicked.
            item.Tag = provider
            AddHandler item.Click, AddressOf StreamingSettings_Click
        Next
        ' With no providers, no empty menu pops up.
        If cmStreamingSetup.Items.Count > 0 Then cmStreamingSetup.Show(cmdStreamingSetup, 0, cmdStreamingSetup.Height)
    End Sub

    Private Sub StreamingSettings_Click(sender As Object, e As EventArgs)
        Try
            ' The clicked item's Tag is cast back to its provider. An error from Configure is
            ' shown in a message box and does not escape the handler.
            StreamServiceRegistry.Configure(CType(CType(sender, ToolStripItem).Tag, StreamServiceBase))
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Stream", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cmStream_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmStream.Opening
        ' Rebuilt on each opening so the tick marks follow _streamProvider.
        cmStream.Items.Clear()
        For Each provider As StreamServiceBase In StreamServiceRegistry.Providers
            Dim item As New ToolStripMenuItem(provider.Name)
            item.Tag = provider
            ' This is a reference comparison, so only the very provider object that is streaming
            ' gets ticked.
            item.Checked = provider Is _streamProvider
            AddHandler item.Click, AddressOf StreamProvider_Click
            cmStream.Items.Add(item)
        Next
        ' Cancelling when there are no providers keeps an empty menu from opening.
        e.Cancel = cmStream.Items.Count = 0
    End Sub

    ''' <summary>
    ''' A click on the provider that is streaming stops it; a click on another stops the one
    ''' streaming and starts that one. The Stream button's tooltip shows where it streams to.
    ''' </summary>
    Private Sub StreamProvider_Click(sender As Object, e As EventArgs)
        Dim provider As StreamServiceBase = CType(CType(sender, ToolStripItem).Tag, StreamServiceBase)
        Try
            If _streamProvider IsNot Nothing Then
                ' The field and tooltip are cleared before Stop runs, so if Stop throws, the form
                ' already shows nothing as streaming.
                Dim stopped As StreamServiceBase = _streamProvider
                _streamProvider = Nothing
                MainToolTip.SetToolTip(cmdStreaming, Nothing)
                StreamServiceRegistry.Stop(stopped, _streamRequest)
                ' Clicking the provider that is streaming only stops it. For example, with A
                ' streaming, a click on A stops A and returns; a click on B stops A and then
                ' starts B.
                If stopped Is provider Then Return
            End If
            ' If Start throws, _streamProvider stays Nothing and the tooltip stays empty, so the
            ' menu shows no provider ticked.
            _streamRequest = StreamServiceRegistry.Start(provider)
            _streamProvider = provider
            ' The tooltip reads the provider name, a colon, and the RTMP address of the new
            ' request.
            MainToolTip.SetToolTip(cmdStreaming, provider.Name & ": " & _streamRequest.RtmpAddress)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Stream", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
End Namespace
