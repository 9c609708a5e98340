' Declares the state of a Windows Forms dialog class that inherits Form: a long run of control
' references, nearly all Friend WithEvents, followed by private arrays, flags and helper objects.
' None of these fields is given a value in its declaration, so each control or object reference
' stays Nothing and each Boolean stays False until some member assigns it. A Handles clause on the
' class responds to a WithEvents field's events only once that field refers to an instance. Any
' member that reads the arrays or flags below therefore depends on an earlier step having filled
' them.
Namespace calneRel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmSettings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' An IContainer disposes every component added to it when it is itself disposed, so components
    ''' registered here share its lifetime. Unlike the fields that follow, this one is Private and
    ''' not WithEvents, so no Handles clause can bind to it.
    ''' </summary>
    Private _components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Friend makes each of these controls reachable from any code in the same assembly. WithEvents
    ''' lets methods in this class handle their events with Handles clauses, and assigning a new
    ''' object to such a field unhooks those handlers from the old object and hooks them to the new
    ''' one.
    ''' </summary>
    Friend WithEvents cboOutput As System.Windows.Forms.ComboBox
    Friend WithEvents lblOutputSize As System.Windows.Forms.Label
    Friend WithEvents cboPreviewSkip As System.Windows.Forms.ComboBox
    Friend WithEvents lblPreviewSkip As System.Windows.Forms.Label
    Friend WithEvents cboAspectRatio As System.Windows.Forms.ComboBox
    Friend WithEvents lblOutputAspectRatio As System.Windows.Forms.Label
    Friend WithEvents chkLockBackBuffer As System.Windows.Forms.CheckBox
    Friend WithEvents cboMpegVideo As System.Windows.Forms.ComboBox
    Friend WithEvents lblMPEG2Video As System.Windows.Forms.Label
    Friend WithEvents cmdProperties As System.Windows.Forms.Button
    Friend WithEvents lblDefaultFolder As System.Windows.Forms.Label
    Friend WithEvents cmdBrowse As System.Windows.Forms.Button
    Friend WithEvents txtStorage As System.Windows.Forms.TextBox
    Friend WithEvents chkPausePreview As System.Windows.Forms.CheckBox
    Friend WithEvents cboPriority As System.Windows.Forms.ComboBox
    Friend WithEvents lblApplicationPriority As System.Windows.Forms.Label
    Friend WithEvents cmdAudioProperties As System.Windows.Forms.Button
    Friend WithEvents cboMpegAudio As System.Windows.Forms.ComboBox
    Friend WithEvents lblMPEGAudio As System.Windows.Forms.Label
    Friend WithEvents cboDeckLink As System.Windows.Forms.ComboBox
    Friend WithEvents lblExOutputSize As System.Windows.Forms.Label
    Friend WithEvents cboScreen As System.Windows.Forms.ComboBox
    Friend WithEvents lblOutputScreen As System.Windows.Forms.Label
    Friend WithEvents cboDecklinkDevice As System.Windows.Forms.ComboBox
    Friend WithEvents lblExDevice As System.Windows.Forms.Label
    Friend WithEvents cboDeckLinkSystem As System.Windows.Forms.ComboBox
    Friend WithEvents lblExSystem As System.Windows.Forms.Label
    Friend WithEvents cboSystem As System.Windows.Forms.ComboBox
    Friend WithEvents lblSystem As System.Windows.Forms.Label
    Friend WithEvents cboDeckLinkAudioDevice As System.Windows.Forms.ComboBox
    Friend WithEvents lblExAudioDevice As System.Windows.Forms.Label
    Friend WithEvents cboDeckLinkPort As System.Windows.Forms.ComboBox
    Friend WithEvents lblExPort As System.Windows.Forms.Label
    Friend WithEvents lblOutputPosition As System.Windows.Forms.Label
    ''' <summary>
    ''' These four position and size values are TextBox controls, not numeric controls, so they only
    ''' ever hold strings. Any numeric use needs an explicit conversion: Integer.Parse throws on
    ''' text such as "abc", while Integer.TryParse returns False instead.
    ''' </summary>
    Friend WithEvents txtHeight As System.Windows.Forms.TextBox
    Friend WithEvents txtWidth As System.Windows.Forms.TextBox
    Friend WithEvents txtLeft As System.Windows.Forms.TextBox
    Friend WithEvents txtTop As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A CheckBox with the default ThreeState of False has only two states, so its Checked property
    ''' fully describes it.
    ''' </summary>
    Friend WithEvents chkPosition As System.Windows.Forms.CheckBox
    Friend WithEvents cboAudio As System.Windows.Forms.ComboBox
    Friend WithEvents lblDefaultAudioRenderer As System.Windows.Forms.Label
    Friend WithEvents chkAdvanced As System.Windows.Forms.CheckBox
    Friend WithEvents pDeckLink As System.Windows.Forms.Panel
    Friend WithEvents txtDelay As System.Windows.Forms.TextBox
    Friend WithEvents lblDelayInfo As System.Windows.Forms.Label
    Friend WithEvents lblAudioDelay As System.Windows.Forms.Label
    Friend WithEvents chkDeinterlace As System.Windows.Forms.CheckBox
    Friend WithEvents lblPort As System.Windows.Forms.Label
    Friend WithEvents txtWebServerPort As System.Windows.Forms.TextBox
    Friend WithEvents chkWebServerEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents cmd264Properties As System.Windows.Forms.Button
    Friend WithEvents cboH264Video As System.Windows.Forms.ComboBox
    Friend WithEvents lblx264Video As System.Windows.Forms.Label
    Friend WithEvents chkFullscreen As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutoAudioMixing As System.Windows.Forms.CheckBox
    Friend WithEvents cboOutputFormat As System.Windows.Forms.ComboBox
    Friend WithEvents lblOutputFormat As System.Windows.Forms.Label
    Friend WithEvents cboRenderer As System.Windows.Forms.ComboBox
    Friend WithEvents lblVideoRenderer As System.Windows.Forms.Label
    Friend WithEvents chkOutputHideCursor As System.Windows.Forms.CheckBox
    Friend WithEvents chkOutputAlwaysOnTop As System.Windows.Forms.CheckBox
    Friend WithEvents chkOutputMinimise As System.Windows.Forms.CheckBox
    Friend WithEvents cboTheme As System.Windows.Forms.ComboBox
    Friend WithEvents lblTheme As System.Windows.Forms.Label
    Friend WithEvents cmdBlockedFilterList As System.Windows.Forms.Button
    Friend WithEvents lblDirectShowFilters As System.Windows.Forms.Label
    Friend WithEvents lblRecordingMemoryBuffer As System.Windows.Forms.Label
    ''' <summary>
    ''' A TrackBar keeps Value between Minimum and Maximum, which default to 0 and 10. Setting Value
    ''' outside that range, for example 11 with the defaults, throws ArgumentOutOfRangeException.
    ''' </summary>
    Friend WithEvents tBuffer As System.Windows.Forms.TrackBar
    Friend WithEvents lblBuffer As System.Windows.Forms.Label
    Friend WithEvents lblLanguage As System.Windows.Forms.Label
    Friend WithEvents cboLanguage As System.Windows.Forms.ComboBox
    Friend WithEvents cVirtual As System.Windows.Forms.CheckBox
    Friend WithEvents cDeckLink As System.Windows.Forms.CheckBox
    Friend WithEvents lblQuickPlayDuration As System.Windows.Forms.Label
    Friend WithEvents cboQuickPlayTransition As System.Windows.Forms.ComboBox
    Friend WithEvents lblQuickPlayTransition As System.Windows.Forms.Label
    Friend WithEvents lblMilliseconds As System.Windows.Forms.Label
    Friend WithEvents txtQuickPlayDuration As System.Windows.Forms.TextBox
    Friend WithEvents cboInputSize As System.Windows.Forms.ComboBox
    Friend WithEvents lblInputSize As System.Windows.Forms.Label
    Friend WithEvents chkMasterAudioMeter As System.Windows.Forms.CheckBox
    Friend WithEvents lblWebServerAddress As System.Windows.Forms.Label
    Friend WithEvents chkPlayActive As System.Windows.Forms.CheckBox
    Friend WithEvents chkRestartActive As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' A TableLayoutPanel places each child in a row and column cell instead of at a free position,
    ''' so a child's Location is set by its cell.
    ''' </summary>
    Friend WithEvents tExport As System.Windows.Forms.TableLayoutPanel
    ''' <summary>
    ''' These dialogs are components, not controls, so they take no space on the form. ShowDialog
    ''' returns a DialogResult, and the chosen path is meaningful only when that result is OK.
    ''' </summary>
    Friend WithEvents fOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents fSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents lstTallyLights As System.Windows.Forms.ListView
    ''' <summary>
    ''' Column headers appear only when the owning ListView's View is Details. Each column past the
    ''' first shows the SubItem at the matching index, so the second header displays SubItems(1).
    ''' </summary>
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents chkMaximised As System.Windows.Forms.CheckBox
    Friend WithEvents cmdTallyLightsLegacy As System.Windows.Forms.Button
    Friend WithEvents cmdTallyReset As System.Windows.Forms.Button
    Friend WithEvents cboSampleRate As System.Windows.Forms.ComboBox
    Friend WithEvents lblSamplingRate As System.Windows.Forms.Label
    Friend WithEvents chkExternal As System.Windows.Forms.CheckBox
    Friend WithEvents chkPreviewClick As System.Windows.Forms.CheckBox
    Friend WithEvents pctPreviewColour As System.Windows.Forms.PictureBox
    Friend WithEvents lblPreviewColour As System.Windows.Forms.Label
    Friend WithEvents pctActiveColour As System.Windows.Forms.PictureBox
    Friend WithEvents lblActiveColour As System.Windows.Forms.Label
    ''' <summary>
    ''' After ShowDialog returns OK, Color holds the chosen colour. On Cancel, Color keeps whatever
    ''' value it had before the dialog opened.
    ''' </summary>
    Friend WithEvents fColor As System.Windows.Forms.ColorDialog
    Friend WithEvents chkInputAudioMeter As System.Windows.Forms.CheckBox
    Friend WithEvents chkRecordingSetup As System.Windows.Forms.CheckBox
    Friend WithEvents cboBitRate As System.Windows.Forms.ComboBox
    Friend WithEvents lblMasterBitRate As System.Windows.Forms.Label
    Friend WithEvents lblRecordingFilenameFormat As System.Windows.Forms.Label
    Friend WithEvents txtRecordingFilenameFormat As System.Windows.Forms.TextBox
    Friend WithEvents lblRecordingFilenameFormatExample As System.Windows.Forms.Label
    Friend WithEvents chkDirect3D9Ex As System.Windows.Forms.CheckBox
    Friend WithEvents cmdSwapPreviewActive As System.Windows.Forms.Button
    Friend WithEvents chkYUVFix As System.Windows.Forms.CheckBox
    Friend WithEvents chkDisableInputEffects As System.Windows.Forms.CheckBox
    Friend WithEvents cboVirtualSystem As System.Windows.Forms.ComboBox
    Friend WithEvents cboVirtual As System.Windows.Forms.ComboBox
    Friend WithEvents tMenu As UIVerticalMenu
    ''' <summary>
    ''' Hiding a Panel hides every control inside it, and disabling it disables them, whatever their
    ''' own Visible or Enabled values. A child's Visible property reads False while its parent is
    ''' hidden.
    ''' </summary>
    Friend WithEvents pDisplay As System.Windows.Forms.Panel
    Friend WithEvents pOutputs As System.Windows.Forms.Panel
    Friend WithEvents pFooter As System.Windows.Forms.Panel
    Friend WithEvents pOptions As System.Windows.Forms.Panel
    Friend WithEvents pPerformance As System.Windows.Forms.Panel
    Friend WithEvents pDecoders As System.Windows.Forms.Panel
    Friend WithEvents pRecording As System.Windows.Forms.Panel
    Friend WithEvents pExternalOutput As System.Windows.Forms.Panel
    Friend WithEvents pAudio As System.Windows.Forms.Panel
    Friend WithEvents pAudioOutputs As System.Windows.Forms.Panel
    Friend WithEvents pWeb As System.Windows.Forms.Panel
    Friend WithEvents pTallyLights As System.Windows.Forms.Panel
    Friend WithEvents pShortcuts As System.Windows.Forms.Panel
    Friend WithEvents pAbout As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtKey As System.Windows.Forms.TextBox
    Friend WithEvents lblProductName As System.Windows.Forms.Label
    Friend WithEvents gRegistration As System.Windows.Forms.GroupBox
    Friend WithEvents chkUpdateCheck As System.Windows.Forms.CheckBox
    Friend WithEvents txtFeatures As System.Windows.Forms.TextBox
    Friend WithEvents lblFeatures As System.Windows.Forms.Label
    Friend WithEvents txtCaptureInputs As System.Windows.Forms.TextBox
    Friend WithEvents lblCaptureInputs As System.Windows.Forms.Label
    Friend WithEvents txtInputs As System.Windows.Forms.TextBox
    Friend WithEvents lblInputs As System.Windows.Forms.Label
    Friend WithEvents txtMaximumSize As System.Windows.Forms.TextBox
    Friend WithEvents lblMaximumSize As System.Windows.Forms.Label
    Friend WithEvents txtExpiryDate As System.Windows.Forms.TextBox
    Friend WithEvents lblExpiryDate As System.Windows.Forms.Label
    Friend WithEvents txtVersion As System.Windows.Forms.TextBox
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents cmdChangeRegistration As System.Windows.Forms.Button
    Friend WithEvents cmdDown As System.Windows.Forms.Button
    Friend WithEvents cmdUp As System.Windows.Forms.Button
    Friend WithEvents cmdEditShortcut As System.Windows.Forms.Button
    Friend WithEvents cmdRemoveShortcut As System.Windows.Forms.Button
    Friend WithEvents cmdAddShortcut As System.Windows.Forms.Button
    Friend WithEvents lstShortcuts As ShortcutListView
    ''' <summary>
    ''' chkDuration is declared as a ColumnHeader, like the three fields around it, not as a
    ''' CheckBox, so it has no Checked state.
    ''' </summary>
    Friend WithEvents chKey As System.Windows.Forms.ColumnHeader
    Friend WithEvents chFunction As System.Windows.Forms.ColumnHeader
    Friend WithEvents chkDuration As System.Windows.Forms.ColumnHeader
    Friend WithEvents chInput As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdCancel As StyledButton
    Friend WithEvents cmdOK As StyledButton
    Friend WithEvents pLeft As System.Windows.Forms.Panel
    Friend WithEvents cmdImport As StyledButton
    Friend WithEvents cmdDefault As StyledButton
    Friend WithEvents cmdExport As StyledButton
    Friend WithEvents chkInterlaced As System.Windows.Forms.CheckBox
    Friend WithEvents chkCaptureLowLatency As System.Windows.Forms.CheckBox
    Friend WithEvents lblAudioSource As System.Windows.Forms.Label
    Friend WithEvents cboAudioSource As System.Windows.Forms.ComboBox
    Friend WithEvents lblAudioSourceDescription As System.Windows.Forms.Label
    Friend WithEvents cboAudioSourceFormat As System.Windows.Forms.ComboBox
    Friend WithEvents lblAudioSourceFormat As System.Windows.Forms.Label
    Friend WithEvents chkFTBAudio As System.Windows.Forms.CheckBox
    Friend WithEvents pExternalTabs As System.Windows.Forms.Panel
    Friend WithEvents cmdAux1 As StyledButton
    Friend WithEvents cmdAux2 As StyledButton
    Friend WithEvents lblDefaultAudioDelay As System.Windows.Forms.Label
    Friend WithEvents txtDefaultAudioDelay As System.Windows.Forms.TextBox
    Friend WithEvents lblAudioDelayMilliseconds As System.Windows.Forms.Label
    Friend WithEvents cmdDisplay2 As StyledButton
    Friend WithEvents cmdDisplay1 As StyledButton
    Friend WithEvents cboHeadphonesAudio As System.Windows.Forms.ComboBox
    Friend WithEvents lblHeadphonesAudio As System.Windows.Forms.Label
    Friend WithEvents cboBusA As System.Windows.Forms.ComboBox
    Friend WithEvents lblBusA As System.Windows.Forms.Label
    Friend WithEvents lblDefaultAudioBus As System.Windows.Forms.Label
    Friend WithEvents cboDefaultBus As System.Windows.Forms.ComboBox
    Friend WithEvents cboBusACh As System.Windows.Forms.ComboBox
    Friend WithEvents cboHeadphonesCh As System.Windows.Forms.ComboBox
    Friend WithEvents cboAudioCH As System.Windows.Forms.ComboBox
    Friend WithEvents chkMemoryLock As System.Windows.Forms.CheckBox
    Friend WithEvents chkRecordingConfirm As System.Windows.Forms.CheckBox
    Friend WithEvents lblFullscreen As System.Windows.Forms.Label
    Friend WithEvents lblDeinterlacing As System.Windows.Forms.Label
    Friend WithEvents lblVideo As System.Windows.Forms.Label
    Friend WithEvents cboVideoDeinterlacing As System.Windows.Forms.ComboBox
    Friend WithEvents cboCameraDeinterlacing As System.Windows.Forms.ComboBox
    Friend WithEvents lblCamera As System.Windows.Forms.Label
    Friend WithEvents lblDirectShow As System.Windows.Forms.Label
    Friend WithEvents lblFFMPEG As System.Windows.Forms.Label
    Friend WithEvents txtFFMPEG As System.Windows.Forms.TextBox
    Friend WithEvents lblFFMpegFormats As System.Windows.Forms.Label
    Friend WithEvents chkRememberWindowPosition As System.Windows.Forms.CheckBox
    Friend WithEvents lblYUVFix As System.Windows.Forms.Label
    Friend WithEvents cboAdapter As System.Windows.Forms.ComboBox
    Friend WithEvents lblAdapter As System.Windows.Forms.Label
    Friend WithEvents lblActiveAdapter As System.Windows.Forms.Label
    Friend WithEvents chkInputNumbers As System.Windows.Forms.CheckBox
    Friend WithEvents pScripting As System.Windows.Forms.Panel
    Friend WithEvents lstScripts As System.Windows.Forms.ListView
    Friend WithEvents cScriptName As System.Windows.Forms.ColumnHeader
    Friend WithEvents cScriptStatus As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdEditScript As System.Windows.Forms.Button
    Friend WithEvents cmdAddScript As System.Windows.Forms.Button
    Friend WithEvents cmdRemoveScript As System.Windows.Forms.Button
    Friend WithEvents cmdStopAllScripts As StyledButton
    Friend WithEvents cmdStartStopScript As StyledButton
    ''' <summary>
    ''' A System.Windows.Forms.Timer raises Tick on the thread that owns the form, so its handlers
    ''' can touch these controls directly without Invoke. It starts disabled with an Interval of 100
    ''' milliseconds unless those properties are changed.
    ''' </summary>
    Friend WithEvents timScripts As System.Windows.Forms.Timer
    Friend WithEvents txtScriptLog As System.Windows.Forms.TextBox
    Friend WithEvents cmdTemplates As System.Windows.Forms.Button
    Friend WithEvents cmdSendReport As System.Windows.Forms.Button
    Friend WithEvents cmdMIDI As System.Windows.Forms.Button
    Friend WithEvents lblWebTallyLights As System.Windows.Forms.Label
    Friend WithEvents lblArduino As System.Windows.Forms.Label
    Friend WithEvents lblWebTallyLightsHelp As System.Windows.Forms.Label
    Friend WithEvents txtWebTallyLightsURL As System.Windows.Forms.TextBox
    Friend WithEvents lblTallyLightsLLC As System.Windows.Forms.Label
    Friend WithEvents lblTallyLightsLLCDescription As System.Windows.Forms.Label
    Friend WithEvents cmdCloneShortcut As System.Windows.Forms.Button
    Friend WithEvents lblMultiViewLayout As System.Windows.Forms.Label
    Friend WithEvents cmdMVTwelve As StyledButton
    Friend WithEvents cmdMVQuad As StyledButton
    Friend WithEvents cmdMVSixteen As StyledButton
    Friend WithEvents cmdMVStandard As StyledButton
    Friend WithEvents txtWebServerLink As System.Windows.Forms.TextBox
    Friend WithEvents lblWebControllerDescription As System.Windows.Forms.Label
    Friend WithEvents chkDirect3D9ExPreview As System.Windows.Forms.CheckBox
    Friend WithEvents cmdSCAll As StyledButton
    Friend WithEvents cmdSCShuttle As StyledButton
    Friend WithEvents cmdSCXKeys As StyledButton
    Friend WithEvents cmdSCKB As StyledButton
    Friend WithEvents cmdSCMIDI As StyledButton
    Friend WithEvents cmdSCJoystick As StyledButton
    Friend WithEvents chkAdvancedSettings As System.Windows.Forms.CheckBox
    Friend WithEvents pAdvancedPerformance As System.Windows.Forms.Panel
    Friend WithEvents pAdvancedAudio As System.Windows.Forms.Panel
    Friend WithEvents pAdvancedRecording As System.Windows.Forms.Panel
    Friend WithEvents pAdvancedOptions As System.Windows.Forms.Panel
    Friend WithEvents chkMultiInstance As System.Windows.Forms.CheckBox
    Friend WithEvents chkOptimus As System.Windows.Forms.CheckBox
    Friend WithEvents pActivators As System.Windows.Forms.Panel
    Friend WithEvents pAlerts As System.Windows.Forms.Panel
    Friend WithEvents lblExtAudioChannels As System.Windows.Forms.Label
    Friend WithEvents cboExtAudioChannels As System.Windows.Forms.ComboBox
    Friend WithEvents chkControlSurfaceEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents lblRadioFar As System.Windows.Forms.Label
    Friend WithEvents chkRadioFarEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents chkPerfReadLock As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowOverlays As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Eight UIOutputSetting fields are declared here, numbered one to eight but not listed in that
    ''' order. Declaration order has no effect on their numbering or on how they are laid out.
    ''' </summary>
    Friend WithEvents UiOutputSetting6 As UIOutputSetting
    Friend WithEvents UiOutputSetting5 As UIOutputSetting
    Friend WithEvents UiOutputSetting4 As UIOutputSetting
    Friend WithEvents UiOutputSetting3 As UIOutputSetting
    Friend WithEvents UiOutputSetting2 As UIOutputSetting
    Friend WithEvents UiOutputSetting1 As UIOutputSetting
    Friend WithEvents lblOutputsOverlay As System.Windows.Forms.Label
    Friend WithEvents lblOutputsSource As System.Windows.Forms.Label
    Friend WithEvents UiOutputSetting8 As UIOutputSetting
    Friend WithEvents UiOutputSetting7 As UIOutputSetting
    Friend WithEvents lblTransitionDisplay As System.Windows.Forms.Label
    Friend WithEvents chkShowQuickPlay As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowTransition24 As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowTBar As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowFTB As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowProductionClocks As System.Windows.Forms.CheckBox
    Friend WithEvents chkExternalUseDisplaySettings As System.Windows.Forms.CheckBox
    Friend WithEvents chkExternalUseStreamingSettings As System.Windows.Forms.CheckBox
    Friend WithEvents chkHighPerformanceMode As System.Windows.Forms.CheckBox
    Friend WithEvents lblHighPerformanceMode As System.Windows.Forms.Label
    Friend WithEvents lblNDIAdditional As System.Windows.Forms.Label
    Friend WithEvents lblOutputsDescription As System.Windows.Forms.Label
    Friend WithEvents cmdMVInputs As StyledButton
    Friend WithEvents chkDisableWindowsUpdate As System.Windows.Forms.CheckBox
    Friend WithEvents lblExtAlpha As System.Windows.Forms.Label
    Friend WithEvents cboExtAlpha As System.Windows.Forms.ComboBox
    Friend WithEvents cboDisplayMethod As System.Windows.Forms.ComboBox
    Friend WithEvents lblDisplayMethod As System.Windows.Forms.Label
    Friend WithEvents chkPerformanceAlerts As System.Windows.Forms.CheckBox
    Friend WithEvents cmdFind As StyledButton
    Friend WithEvents chkInputCloseConfirm As System.Windows.Forms.CheckBox
    Friend WithEvents cboVoiceSource As System.Windows.Forms.ComboBox
    Friend WithEvents lblVoiceAudio As System.Windows.Forms.Label
    Friend WithEvents lblVoiceConfidence As System.Windows.Forms.Label
    ''' <summary>
    ''' Unlike tBuffer, this slider uses calneRelTrackBar rather than TrackBar, so its range and
    ''' events are whatever that type defines.
    ''' </summary>
    Friend WithEvents tbVoiceConfidence As calneRelTrackBar
    Friend WithEvents lblVoicePercent As System.Windows.Forms.Label
    Friend WithEvents pVoice As System.Windows.Forms.Panel
    Friend WithEvents lblVoiceShortcuts As System.Windows.Forms.Label
    Friend WithEvents chkVoice As System.Windows.Forms.CheckBox
    Friend WithEvents cmdTestVoice As System.Windows.Forms.Button
    Friend WithEvents chkControllerNotifications As System.Windows.Forms.CheckBox
    Friend WithEvents chkTBarTriggers As System.Windows.Forms.CheckBox
    Friend WithEvents lblWebPassword As System.Windows.Forms.Label
    Friend WithEvents txtWebPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblUsername As System.Windows.Forms.Label
    Friend WithEvents txtWebUsername As System.Windows.Forms.TextBox
    Friend WithEvents lblWebPermit As System.Windows.Forms.Label
    ''' <summary>
    ''' Despite its chk prefix this is a CheckedListBox, not a CheckBox. Its state is read per item,
    ''' through CheckedItems or GetItemChecked, rather than through a single Checked property.
    ''' </summary>
    Friend WithEvents chkWebUnauthAccess As System.Windows.Forms.CheckedListBox
    Friend WithEvents chkGTSurfaceLock As System.Windows.Forms.CheckBox
    Friend WithEvents chkWebLocalhostAccess As System.Windows.Forms.CheckBox
    Friend WithEvents lblVolumeAlert As System.Windows.Forms.Label
    Friend WithEvents chkVolumeAlert As System.Windows.Forms.CheckBox
    Friend WithEvents cboVolumeAlertDB As System.Windows.Forms.ComboBox
    Friend WithEvents lblAlertDB As System.Windows.Forms.Label
    Friend WithEvents txtVolumeAlertSeconds As System.Windows.Forms.TextBox
    Friend WithEvents lblAlertSeconds As System.Windows.Forms.Label
    Friend WithEvents chkFTBAlert As System.Windows.Forms.CheckBox
    Friend WithEvents lblFTBAlert As System.Windows.Forms.Label
    Friend WithEvents chkNDIFeim As System.Windows.Forms.CheckBox
    Friend WithEvents chkNotificationSounds As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' A LinkLabel raises LinkClicked when its link text is clicked. That is the event a Handles
    ''' clause binds to here, rather than Click.
    ''' </summary>
    Friend WithEvents lnkPrivacyPolicy As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkEULA As System.Windows.Forms.LinkLabel
    Friend WithEvents chkAudioMixerFollowsCategories As System.Windows.Forms.CheckBox
    Friend WithEvents chkGlobalDataSources As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdGraphicsAdapterHelp As StyledButton
    Friend WithEvents chkStartSRTOutput As System.Windows.Forms.CheckBox
    Friend WithEvents chkRecordingAlert As System.Windows.Forms.CheckBox
    Friend WithEvents lblRecordingAlert As System.Windows.Forms.Label
    Friend WithEvents chkSonyPTZNDI As System.Windows.Forms.CheckBox
    Friend WithEvents cboAudioDrop As System.Windows.Forms.ComboBox
    Friend WithEvents lblAudioDrop As System.Windows.Forms.Label
    Friend WithEvents chkWebSecurity As System.Windows.Forms.CheckBox

	''' <summary>
	''' Arrays declared with empty parentheses start as Nothing, so indexing them or looping over
	''' them with For Each before an array is assigned throws NullReferenceException.
	''' </summary>
	Private _primarySettings() As SettingItem
	Private _secondarySettings() As SettingItem
	Private _defaultSetting As SettingItem
	''' <summary>
	''' UIOutputSetting is a class, as WithEvents requires, so these arrays hold references. Placing
	''' one of the control fields in an array does not copy it: a change made through the array
	''' element shows through the field as well.
	''' </summary>
	Private _outputSettings() As UIOutputSetting
	Private _extraOutputSettings() As UIOutputSetting
	''' <summary>
	''' This is a public field, not a property, so any code holding the form can overwrite it with
	''' no validation and no notification. It starts as Nothing.
	''' </summary>
	Public SelectedMenu As String

	''' <summary>
	''' All four flags default to False, and nothing in these declarations sets them. Code that
	''' tests them sees False until some member assigns a value.
	''' </summary>
	Private _suppressEvents As Boolean
	Private _isDirty As Boolean
	Private _isInitialised As Boolean
	Private _isRefreshing As Boolean
	''' <summary>
	''' These helper references default to Nothing, so a call through one of them before assignment
	''' throws NullReferenceException.
	''' </summary>
	Private _configStore As ConfigStore
	Private _shortcutBindings As ShortcutBindings
	''' <summary>
	''' Unlike its Private neighbours, this field is Friend, so other code in the assembly can read
	''' it or replace it.
	''' </summary>
	Friend _shortcutFilter As ShortcutFilter

#Region "MultiView"
	''' <summary>
	''' The enclosing #Region only folds these lines in the editor and has no effect on the class.
	''' This Integer array is Nothing until assigned, like the other arrays.
	''' </summary>
	Private _outputIndices() As Integer
	Private _titleLocation As MultiViewTitleLocation
	Private _titleHeadings As MultiViewTitleHeadings
	''' <summary>
	''' These four control arrays are declared independently, so nothing ties their lengths
	''' together. Indexing them in step with one counter throws IndexOutOfRangeException as soon as
	''' the counter passes the end of the shortest one.
	''' </summary>
	Private _multiViewLabels() As System.Windows.Forms.Label
	Private _channelCombos() As System.Windows.Forms.ComboBox
	Private _rightCombos() As System.Windows.Forms.ComboBox
	Private _commandButtons() As StyledButton

#End Region

End Class
End Namespace
