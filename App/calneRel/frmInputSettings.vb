' Settings dialog for one input, built on a designer-generated partial form whose controls are
' declared here as WithEvents fields. A vertical menu on the left picks which of ten page panels
' is visible. Load first binds the menu and most page fields to panels the designer created under
' other names. It then applies the theme, selects the first menu item and sizes the menu. Resize
' keeps the menu's height matched to its items, within the left column. The menu's
' SelectedIndexChanged handler and ShowPage both read these fields, so both depend on Load having
' bound them first.
Namespace calneRel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmInputSettings
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control is WithEvents, so a Handles clause binds to whatever object the field holds at
    ''' the time. Assigning a new object to a field, as Load does for tMenu and the page panels,
    ''' moves those handlers onto the new object.
    ''' </summary>
    Friend WithEvents cmdProperties As System.Windows.Forms.Button
    Friend WithEvents lblBlackStretch As System.Windows.Forms.Label
    Friend WithEvents tbBlack As System.Windows.Forms.TrackBar
    Friend WithEvents tbWhite As System.Windows.Forms.TrackBar
    Friend WithEvents lblWhiteStretch As System.Windows.Forms.Label
    Friend WithEvents tbBlue As System.Windows.Forms.TrackBar
    Friend WithEvents lblBlue As System.Windows.Forms.Label
    Friend WithEvents tbGreen As System.Windows.Forms.TrackBar
    Friend WithEvents lblGreen As System.Windows.Forms.Label
    Friend WithEvents tbRed As System.Windows.Forms.TrackBar
    Friend WithEvents lblRed As System.Windows.Forms.Label
    Friend WithEvents txtBlue As System.Windows.Forms.TextBox
    Friend WithEvents txtGreen As System.Windows.Forms.TextBox
    Friend WithEvents txtRed As System.Windows.Forms.TextBox
    Friend WithEvents txtWhite As System.Windows.Forms.TextBox
    Friend WithEvents txtBlack As System.Windows.Forms.TextBox
    Friend WithEvents pctColorKey As System.Windows.Forms.PictureBox
    Friend WithEvents cmdSelectColorKey As System.Windows.Forms.Button
    Friend WithEvents dlgColor As System.Windows.Forms.ColorDialog
    Friend WithEvents chkColorKey As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' pColor is not rebound in Load, so ShowPage uses the panel the designer placed here;
    ''' pColorKey and pColorCorrectPro are the same.
    ''' </summary>
    Friend WithEvents pColor As System.Windows.Forms.Panel
    Friend WithEvents cboAspectRatio As System.Windows.Forms.ComboBox
    Friend WithEvents lblAspectRatio As System.Windows.Forms.Label
    Friend WithEvents chkDeinterlace As System.Windows.Forms.CheckBox
    Friend WithEvents cmdYUVSet As System.Windows.Forms.Button
    Friend WithEvents cmdRGBSet As System.Windows.Forms.Button
    Friend WithEvents cmdReset As System.Windows.Forms.Button
    Friend WithEvents chkSharpen As System.Windows.Forms.CheckBox
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents tToleranceR As System.Windows.Forms.TrackBar
    Friend WithEvents pColorKey As System.Windows.Forms.Panel
    Friend WithEvents lblRedKey As System.Windows.Forms.Label
    Friend WithEvents lblGreenKey As System.Windows.Forms.Label
    Friend WithEvents lblBlueKey As System.Windows.Forms.Label
    Friend WithEvents gTolerance As System.Windows.Forms.GroupBox
    Friend WithEvents tToleranceB As System.Windows.Forms.TrackBar
    Friend WithEvents tToleranceG As System.Windows.Forms.TrackBar
    Friend WithEvents cmdAutoWhiteBalance As System.Windows.Forms.Button
    Friend WithEvents cmdAutoSelect As System.Windows.Forms.Button
    Friend WithEvents tGreenScreen As System.Windows.Forms.TrackBar
    Friend WithEvents lblChromaKey As System.Windows.Forms.Label
    Friend WithEvents cmdAutoGreenScreen As System.Windows.Forms.Button
    Friend WithEvents cmdResetTolerance As System.Windows.Forms.Button
    Friend WithEvents cmdResetPosition As System.Windows.Forms.Button
    Friend WithEvents lblCropX1 As System.Windows.Forms.Label
    Friend WithEvents tCropX1 As System.Windows.Forms.TrackBar
    Friend WithEvents lblCropY1 As System.Windows.Forms.Label
    Friend WithEvents tCropY1 As System.Windows.Forms.TrackBar
    Friend WithEvents lblCropY2 As System.Windows.Forms.Label
    Friend WithEvents tCropY2 As System.Windows.Forms.TrackBar
    Friend WithEvents lblCropX2 As System.Windows.Forms.Label
    Friend WithEvents tCropX2 As System.Windows.Forms.TrackBar
    Friend WithEvents chkGreenFilter As System.Windows.Forms.CheckBox
    Friend WithEvents chkAntiAliasing As System.Windows.Forms.CheckBox
    Friend WithEvents lblInfoResolution As System.Windows.Forms.Label
    Friend WithEvents txtSourceResolution As System.Windows.Forms.TextBox
    Friend WithEvents txtSourceFrameRate As System.Windows.Forms.TextBox
    Friend WithEvents lblInfoFrameRate As System.Windows.Forms.Label
    Friend WithEvents txtSourceAspectRatio As System.Windows.Forms.TextBox
    Friend WithEvents lblInfoSourceAspectRatio As System.Windows.Forms.Label
    Friend WithEvents tGreenFilterTransparencyThreshold As System.Windows.Forms.TrackBar
    Friend WithEvents lblComPort As System.Windows.Forms.Label
    Friend WithEvents cboCOMPort As System.Windows.Forms.ComboBox
    Friend WithEvents cboTallyNumber As System.Windows.Forms.ComboBox
    Friend WithEvents lblTallyNumber As System.Windows.Forms.Label
    Friend WithEvents cmdAuto As System.Windows.Forms.Button
    Friend WithEvents chkAutoMixAudio As System.Windows.Forms.CheckBox
    Friend WithEvents MultiViewList As System.Windows.Forms.ListView
    Friend WithEvents lstFilters As System.Windows.Forms.ListBox
    Friend WithEvents cboPosition As System.Windows.Forms.ComboBox
    Friend WithEvents pCrop As System.Windows.Forms.Panel
    Friend WithEvents chkRestart As System.Windows.Forms.CheckBox
    Friend WithEvents chkPausePreview As System.Windows.Forms.CheckBox
    Friend WithEvents chkPlayActive As System.Windows.Forms.CheckBox
    Friend WithEvents txtAlpha As System.Windows.Forms.TextBox
    Friend WithEvents tbAlpha As System.Windows.Forms.TrackBar
    Friend WithEvents lblAlpha As System.Windows.Forms.Label
    Friend WithEvents chkMirror As System.Windows.Forms.CheckBox
    Friend WithEvents pEditor As ucInputEditor
    Friend WithEvents txtSaturation As System.Windows.Forms.TextBox
    Friend WithEvents tbSaturation As System.Windows.Forms.TrackBar
    Friend WithEvents lblSaturation As System.Windows.Forms.Label
    Friend WithEvents lblTallyStatusLabel As System.Windows.Forms.Label
    Friend WithEvents lblTallyStatus As System.Windows.Forms.Label
    Friend WithEvents timUpdate As System.Windows.Forms.Timer
    Friend WithEvents chkPremultipliedAlpha As System.Windows.Forms.CheckBox
    Friend WithEvents chkEnableCrop As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Stays Nothing from construction until Load assigns SettingsMenu. The Resize handler tests
    ''' this field to know whether Load has run yet.
    ''' </summary>
    Friend WithEvents tMenu As UIVerticalMenu
    Friend WithEvents cmdClose As StyledButton
    ''' <summary>
    ''' pGeneral, pPosition, pMultiView, pTriggers, pTallyLights, pPTZ and pAdvanced are all rebound
    ''' in Load, so before Load they may not hold the panels that ShowPage toggles.
    ''' </summary>
    Friend WithEvents pGeneral As System.Windows.Forms.Panel
    Friend WithEvents pMultiView As System.Windows.Forms.Panel
    Friend WithEvents pPTZ As System.Windows.Forms.Panel
    Friend WithEvents pPosition As System.Windows.Forms.Panel
    Friend WithEvents pTallyLights As System.Windows.Forms.Panel
    Friend WithEvents pAdvanced As System.Windows.Forms.Panel
    Friend WithEvents pFooter As System.Windows.Forms.Panel
    ''' <summary>
    ''' Rebound in Load to StatusPanel; its client height caps the menu height in the Resize
    ''' handler.
    ''' </summary>
    Friend WithEvents pLeft As System.Windows.Forms.Panel
    Friend WithEvents zoomPreview1 As ZoomPreview
    Friend WithEvents cmdAddMultiView As StyledButton
    Friend WithEvents cmdRemoveMultiView As StyledButton
    Friend WithEvents cmdCreateVirtualInput As System.Windows.Forms.Button
    Friend WithEvents cmdAudioSettings As System.Windows.Forms.Button
    Friend WithEvents lblCategory As System.Windows.Forms.Label
    Friend WithEvents pCategory As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents pTriggers As System.Windows.Forms.Panel
    Friend WithEvents cTrigger As System.Windows.Forms.ColumnHeader
    Friend WithEvents cFunction As System.Windows.Forms.ColumnHeader
    Friend WithEvents cDuration As System.Windows.Forms.ColumnHeader
    Friend WithEvents cboFunction As FunctionComboBox
    Friend WithEvents cboTrigger As System.Windows.Forms.ComboBox
    Friend WithEvents txtDuration As System.Windows.Forms.TextBox
    Friend WithEvents cmdEditTrigger As System.Windows.Forms.Button
    Friend WithEvents cmdAddTrigger As System.Windows.Forms.Button
    Friend WithEvents cmdDeleteTrigger As System.Windows.Forms.Button
    Friend WithEvents cInput As System.Windows.Forms.ColumnHeader
    Friend WithEvents cboTriggerInput As System.Windows.Forms.ComboBox
    Friend WithEvents lblDelay As System.Windows.Forms.Label
    Friend WithEvents txtDelay As System.Windows.Forms.TextBox
    Friend WithEvents lblDelayFrames As System.Windows.Forms.Label
    Friend WithEvents lblFilters As System.Windows.Forms.Label
    Friend WithEvents cmdApply As System.Windows.Forms.Button
    Friend WithEvents lblDelayAllocated As System.Windows.Forms.Label
    Friend WithEvents txtTriggerDelay As System.Windows.Forms.TextBox
    Friend WithEvents cDelay As System.Windows.Forms.ColumnHeader
    Friend WithEvents tableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pMoveTriggers As System.Windows.Forms.Panel
    Friend WithEvents cmdTriggerDown As System.Windows.Forms.Button
    Friend WithEvents cmdTriggerUp As System.Windows.Forms.Button
    Friend WithEvents pSource As System.Windows.Forms.Panel
    Friend WithEvents lblSource As System.Windows.Forms.Label
    Friend WithEvents cmdChange As StyledButton
    Friend WithEvents lblLumaKey As System.Windows.Forms.Label
    Friend WithEvents tLumaKey As System.Windows.Forms.TrackBar
    Friend WithEvents lblKeyFill As System.Windows.Forms.Label
    Friend WithEvents cboKeyFill As System.Windows.Forms.ComboBox
    Friend WithEvents gLuma As System.Windows.Forms.GroupBox
    Friend WithEvents cboClickAction As System.Windows.Forms.ComboBox
    Friend WithEvents lblClickAction As System.Windows.Forms.Label
    Friend WithEvents lblInfoDeinterlacing As System.Windows.Forms.Label
    Friend WithEvents txtSourceDeinterlacing As System.Windows.Forms.TextBox
    Friend WithEvents chkColorCorrectionSource As System.Windows.Forms.CheckBox
    Friend WithEvents pColorCorrection As System.Windows.Forms.Panel
    Friend WithEvents lblArduino As System.Windows.Forms.Label
    Friend WithEvents lblOtherTally As System.Windows.Forms.Label
    Friend WithEvents lblOtherTallyInfo As System.Windows.Forms.Label
    Friend WithEvents pChromaKey As System.Windows.Forms.Panel
    Friend WithEvents cboAAFilter As System.Windows.Forms.ComboBox
    Friend WithEvents txtTriggerValue As System.Windows.Forms.TextBox
    Friend WithEvents cValue As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblValueHelp As System.Windows.Forms.Label
    Friend WithEvents lblFunctionHelp As System.Windows.Forms.Label
    Friend WithEvents cboTriggerSelectable As System.Windows.Forms.ComboBox
    Friend WithEvents lblTriggerSelectable As System.Windows.Forms.Label
    Friend WithEvents lblPTZProvider As System.Windows.Forms.Label
    Friend WithEvents cboPTZProvider As System.Windows.Forms.ComboBox
    Friend WithEvents lblConnectionDescription As System.Windows.Forms.Label
    Friend WithEvents lblConnectionName As System.Windows.Forms.Label
    Friend WithEvents cmdPTZConnect As System.Windows.Forms.Button
    Friend WithEvents ptzControls As UIPTZ
    Friend WithEvents lblPTZSupport As System.Windows.Forms.Label
    Friend WithEvents pPTZButtons As System.Windows.Forms.Panel
    Friend WithEvents txtPTZConnection As System.Windows.Forms.ComboBox
    Friend WithEvents cmdAutoGreenScreen3 As System.Windows.Forms.Button
    Friend WithEvents cmdAutoGreenScreen2 As System.Windows.Forms.Button
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents pOverlays As System.Windows.Forms.Panel
    Friend WithEvents txtCropY2 As System.Windows.Forms.TextBox
    Friend WithEvents txtCropX2 As System.Windows.Forms.TextBox
    Friend WithEvents txtCropY1 As System.Windows.Forms.TextBox
    Friend WithEvents txtCropX1 As System.Windows.Forms.TextBox
    Friend WithEvents pColorCorrectPro As System.Windows.Forms.Panel
    Friend WithEvents cwGain As UIColorWheel
    Friend WithEvents cwGamma As UIColorWheel
    Friend WithEvents cwLift As UIColorWheel
    Friend WithEvents pctLGGHolder As System.Windows.Forms.Panel
    Friend WithEvents cmdColorWheelsDisplay As StyledButton
    Friend WithEvents cmdCCPresets As PresetButton
    Friend WithEvents cmCCPresets As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmdSaveCCPreset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents presetSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdClearCCPresets As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdOpenCCPreset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdCCAuto As StyledButton
    Friend WithEvents cbHue As UIColorBar
    Friend WithEvents cbSat As UIColorBar
    Friend WithEvents cmdCCOn As StyledButton
    Friend WithEvents chkRec601Fix As System.Windows.Forms.CheckBox
    Friend WithEvents cmdCopy As StyledButton
    Friend WithEvents cboPTZZoom As System.Windows.Forms.ComboBox
    Friend WithEvents chkPTZInputThumbnail As System.Windows.Forms.CheckBox
    Friend WithEvents lblTriggerMix As System.Windows.Forms.Label
    Friend WithEvents cboTriggerMix As System.Windows.Forms.ComboBox
    Friend WithEvents cMix As System.Windows.Forms.ColumnHeader
    Friend WithEvents chkEnableBorder As System.Windows.Forms.CheckBox
    Friend WithEvents pBorder As System.Windows.Forms.Panel
    Friend WithEvents uiBorderSettings1 As UIBorderSettings
    Friend WithEvents cmdExportMultiView As StyledButton
    Friend WithEvents cmdImportMultiView As StyledButton

    ''' <summary>
    ''' Friend, so other code in the same assembly can read or set it directly.
    ''' </summary>
    Friend _mixerHost As CallPanelBase
    Private Const DefaultTimeout As Integer = 10000
    ''' <summary>
    ''' Declared WithEvents and starts as Nothing, so any Handles clauses on Preview take effect
    ''' only once an object is assigned.
    ''' </summary>
    Private WithEvents Preview As PreviewControl = Nothing
    Private _multiViewRows As UIMultiViewRow()
    Private _isInitializing As Boolean = False

    Public Sub New()
        InitializeComponent()
        ' Both styling calls must come after InitializeComponent, which is what creates the list
        ' views they style.
        ListViewStyler.ApplyStyle(InputList)
        ListViewStyler.ApplyStyle(MultiViewList)
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even when disposing the component container
        ' throws.
        Try
            ' Managed components are released only on an explicit Dispose (disposing True), not
            ' from finalization. The Nothing test covers a form whose designer code created no
            ' container.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' The designer creates the menu and the pages under other field names, with these names as
    ''' their Name; the first page shows.
    ''' </summary>
    Private Sub frmInputSettings_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' These bindings must come before the menu is touched below. Assigning tMenu also attaches
        ' tMenu_SelectedIndexChanged to SettingsMenu.
        tMenu = SettingsMenu
        pLeft = StatusPanel
        pGeneral = HeaderPanel
        pPosition = RightPanel
        pMultiView = FooterPanel
        pTriggers = ButtonPanel
        pTallyLights = ContentPanel
        pPTZ = LeftPanel
        pAdvanced = ToolbarPanel
        ' Runs after the rebinding, so the theme step sees the form with its menu and pages
        ' already under their working names.
        ThemeStore.InitializeComponentWithStore(Me)
        ' Setting the index may raise SelectedIndexChanged and so call ShowPage. The explicit
        ' ShowPage call below still applies the page if the index was already 0 and no change is
        ' raised.
        tMenu.SelectedIndex = 0
        ShowPage()
        ' Resize events raised during InitializeComponent returned early because tMenu was still
        ' Nothing. This call sizes the menu once, now that tMenu and pLeft are bound.
        frmInputSettings_Resize(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Runs for every selection change on the menu bound in Load, keeping the visible page in step
    ''' with the highlighted item.
    ''' </summary>
    Private Sub tMenu_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tMenu.SelectedIndexChanged
        ShowPage()
    End Sub

    ''' <summary>
    ''' Shows the page of the selected menu item; the pages are in the menu's order.
    ''' </summary>
    Private Sub ShowPage()
        ' The array is rebuilt on each call, so it picks up the panels Load bound to these fields.
        ' Its order must match the menu's item order, because a menu index maps directly to a
        ' position here. Adding a page means adding it to both, at the same position.
        Dim pages As Panel() = {pGeneral, pColor, pColorKey, pColorCorrectPro, pPosition, pMultiView, pTriggers, pTallyLights, pPTZ, pAdvanced}
        ' Each page is set explicitly, so exactly one is shown when the index is in range. For
        ' example, SelectedIndex 4 shows pPosition and hides the other nine. An index of -1, or 10
        ' or more, hides every page.
        For i As Integer = 0 To pages.Length - 1
            pages(i).Visible = (i = tMenu.SelectedIndex)
        Next
    End Sub

    ''' <summary>
    ''' The menu shows all its items, as far as the left column's height allows. Resize also comes
    ''' while InitializeComponent sizes the form, before Load has named the menu.
    ''' </summary>
    Private Sub frmInputSettings_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        ' The Resize handler is also raised while InitializeComponent sets the form's size, which
        ' is before Load has assigned tMenu and pLeft. Returning here avoids using either field
        ' while it is still Nothing.
        If tMenu Is Nothing Then Return
        ' The height is the full item stack, clipped to the left column. For example, with an
        ' ItemHeight of 40 and 10 items the menu wants 400. If pLeft's client height is 300, the
        ' menu gets 300; if it is 500, the menu stays at 400.
        tMenu.Height = Math.Min(tMenu.ItemHeight * tMenu.Items.Count, pLeft.ClientSize.Height)
    End Sub
End Class
End Namespace
