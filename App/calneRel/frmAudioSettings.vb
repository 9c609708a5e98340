' Declares a settings window for audio processing, built on Windows Forms, with sliders, labels,
' check boxes, combo boxes, buttons, meters, a matrix control and panels for delay, gain,
' compressor, noise gate, a ten-band equaliser, dynamics, plugins and channel routing. The
' controls are held as WithEvents fields, and alongside them sit Friend references to audio
' objects and Private fields for form state. Construction runs InitializeComponent first so the
' control fields are populated before anything else touches them. When the form loads, the theme
' store is applied to the whole form. Dispose releases the component container before handing off
' to the base form.
Namespace calneRel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAudioSettings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Container for non-visual components such as the timers and tooltip; Dispose releases it only
    ''' when it is not Nothing.
    ''' </summary>
    Private _components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets event handlers bind to these controls through Handles clauses, and Friend
    ''' lets other code in the same assembly reach them; each field is Nothing until it is assigned.
    ''' </summary>
    Friend WithEvents tDelay As UISlider
    Friend WithEvents txtDelay As System.Windows.Forms.TextBox
    Friend WithEvents lblMilliseconds As System.Windows.Forms.Label
    Friend WithEvents cmdReset As StyledButton
    Friend WithEvents pFooter As System.Windows.Forms.Panel
    Friend WithEvents cmdClose As StyledButton
    Friend WithEvents lblDelay As System.Windows.Forms.Label
    Friend WithEvents lblAudioFormat As System.Windows.Forms.Label
    Friend WithEvents txtAudioFormat As System.Windows.Forms.TextBox
    Friend WithEvents lblAudioChannel As System.Windows.Forms.Label
    Friend WithEvents cboAudioChannel As System.Windows.Forms.ComboBox
    Friend WithEvents lblGain As System.Windows.Forms.Label
    Friend WithEvents tGain As UISlider
    Friend WithEvents cmdResetGain As StyledButton
    Friend WithEvents lblDecibels As System.Windows.Forms.Label
    Friend WithEvents lblCompressor As System.Windows.Forms.Label
    Friend WithEvents lblCompressorDecibels As System.Windows.Forms.Label
    Friend WithEvents cmdResetThreshold As StyledButton
    Friend WithEvents tCompressorThreshold As UISlider
    Friend WithEvents lblCompressorRatio As System.Windows.Forms.Label
    Friend WithEvents cmdResetCompressorRatio As StyledButton
    Friend WithEvents tCompressorRatio As UISlider
    Friend WithEvents lblCompressorThreshold As System.Windows.Forms.Label
    Friend WithEvents pGeneral As System.Windows.Forms.Panel
    Friend WithEvents pMenu As System.Windows.Forms.Panel
    Friend WithEvents tMenu As UIVerticalMenu
    Friend WithEvents pCompressor As System.Windows.Forms.Panel
    Friend WithEvents pChannelMixer As System.Windows.Forms.Panel
    Friend WithEvents pChannelMatrix As System.Windows.Forms.Panel
    Friend WithEvents pPlugins As System.Windows.Forms.Panel
    Friend WithEvents pDynamics As System.Windows.Forms.Panel
    ''' <summary>
    ''' One of the two Timer fields on this form, alongside timMeter; a WinForms Timer raises Tick
    ''' on the UI thread, so its handlers can touch the controls directly.
    ''' </summary>
    Friend WithEvents timEQ As System.Windows.Forms.Timer
    Friend WithEvents pDelay As System.Windows.Forms.Panel
    Friend WithEvents pChannel As System.Windows.Forms.Panel
    Friend WithEvents pGain2 As System.Windows.Forms.Panel
    Friend WithEvents lblDecibels2 As System.Windows.Forms.Label
    Friend WithEvents tGain2 As UISlider
    Friend WithEvents lblGain2 As System.Windows.Forms.Label
    Friend WithEvents pFormat As System.Windows.Forms.Panel
    Friend WithEvents pGain As System.Windows.Forms.Panel
    Friend WithEvents pNoiseGate As System.Windows.Forms.Panel
    Friend WithEvents lblGateDB As System.Windows.Forms.Label
    Friend WithEvents lblGateThreshold As System.Windows.Forms.Label
    Friend WithEvents tGateThreshold As UISlider
    Friend WithEvents cmdGateReset As StyledButton
    Friend WithEvents pEQ As System.Windows.Forms.Panel
    ''' <summary>
    ''' Ten equaliser sliders, tEQ1 through tEQ10. Their declaration order is shuffled, but field
    ''' order has no effect on layout or behaviour.
    ''' </summary>
    Friend WithEvents tEQ1 As UISlider
    Friend WithEvents tEQ6 As UISlider
    Friend WithEvents tEQ5 As UISlider
    Friend WithEvents tEQ4 As UISlider
    Friend WithEvents tEQ3 As UISlider
    Friend WithEvents tEQ2 As UISlider
    Friend WithEvents tEQ10 As UISlider
    Friend WithEvents tEQ9 As UISlider
    Friend WithEvents tEQ8 As UISlider
    Friend WithEvents tEQ7 As UISlider
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblF1 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents chkEnableEQ As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmdResetEQ As StyledButton
    Friend WithEvents cmdResetGain2 As StyledButton
    Friend WithEvents chkEnableGate As System.Windows.Forms.CheckBox
    Friend WithEvents chkEnableCompressor As System.Windows.Forms.CheckBox
    Friend WithEvents pMeter As System.Windows.Forms.Panel
    Friend WithEvents pPreMeter As System.Windows.Forms.Panel
    ''' <summary>
    ''' UIMeter fields for the left and right channels; vLeftPre and vRightPre are a second pair,
    ''' shown under pPreMeter.
    ''' </summary>
    Friend WithEvents vRight As UIMeter
    Friend WithEvents vLeft As UIMeter
    Friend WithEvents timMeter As System.Windows.Forms.Timer
    Friend WithEvents chkAGC As System.Windows.Forms.CheckBox
    Friend WithEvents pHardwareVolume As System.Windows.Forms.Panel
    Friend WithEvents lblHardwareVolumeValue As System.Windows.Forms.Label
    Friend WithEvents tHardwareVolume As UISlider
    Friend WithEvents lblHardwareVolume As System.Windows.Forms.Label
    Friend WithEvents lblLeftPeak As System.Windows.Forms.Label
    Friend WithEvents lblRightPeak As System.Windows.Forms.Label
    Friend WithEvents UiMeterLabel1 As LevelMeterControl
    Friend WithEvents lblPost As System.Windows.Forms.Label
    Friend WithEvents lblPre As System.Windows.Forms.Label
    Friend WithEvents lblPreRightPeak As System.Windows.Forms.Label
    Friend WithEvents lblPreLeftPeak As System.Windows.Forms.Label
    Friend WithEvents vRightPre As UIMeter
    Friend WithEvents vLeftPre As UIMeter
    Friend WithEvents cHeadphones As UICircle
    Friend WithEvents pctHeadphones As System.Windows.Forms.PictureBox
    Friend WithEvents lblDB As System.Windows.Forms.Label
    Friend WithEvents chkEnableDynamics As System.Windows.Forms.CheckBox
    Friend WithEvents tDynHigh As UISlider
    Friend WithEvents tDynLow As UISlider
    Friend WithEvents tDynLowThreshold As UISlider
    Friend WithEvents tDynAttack As UISlider
    Friend WithEvents lblDynDB0 As System.Windows.Forms.Label
    Friend WithEvents lblDynDB100 As System.Windows.Forms.Label
    Friend WithEvents lblDynLow As System.Windows.Forms.Label
    Friend WithEvents lblDynHigh As System.Windows.Forms.Label
    Friend WithEvents lblDynLowThreshold As System.Windows.Forms.Label
    Friend WithEvents lblDynAttack As System.Windows.Forms.Label
    Friend WithEvents txtDynAttack As System.Windows.Forms.Label
    Friend WithEvents txtDynLowThreshold As System.Windows.Forms.Label
    Friend WithEvents txtDynLow As System.Windows.Forms.Label
    Friend WithEvents txtDynHigh As System.Windows.Forms.Label
    Friend WithEvents cmdResetDynamics As StyledButton
    Friend WithEvents chkPlugins As UICheckedListBox
    Friend WithEvents cmdRemovePlugin As StyledButton
    Friend WithEvents cmdAddPlugin As StyledButton
    Friend WithEvents cmdShowEditor As StyledButton
    Friend WithEvents cmdPluginDown As StyledButton
    Friend WithEvents cmdPluginUp As StyledButton
    Friend WithEvents lblMasterR As System.Windows.Forms.Label
    Friend WithEvents lblHR As System.Windows.Forms.Label
    Friend WithEvents lblHL As System.Windows.Forms.Label
    Friend WithEvents lblMasterL As System.Windows.Forms.Label
    Friend WithEvents pMatrixHolder As System.Windows.Forms.Panel
    ''' <summary>
    ''' The matrix control and its label control sit inside pMatrixHolder; cboMatrixPreset with its
    ''' add and delete buttons works next to them.
    ''' </summary>
    Friend WithEvents mtxChannelMatrix As UIMatrix
    Friend WithEvents mtxLabel As UIMatrixLabel
    Friend WithEvents chkVisible As System.Windows.Forms.CheckBox
    Friend WithEvents chkAudioPad As System.Windows.Forms.CheckBox
    Friend WithEvents cboMatrixPreset As System.Windows.Forms.ComboBox
    Friend WithEvents lblMatrixPreset As System.Windows.Forms.Label
    Friend WithEvents cmdMatrixDelete As StyledButton
    Friend WithEvents cmdMatrixAdd As StyledButton
    Friend WithEvents pName As System.Windows.Forms.Panel
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblName As System.Windows.Forms.Label

    ''' <summary>
    ''' Friend references to the audio objects this form works with; code in the same assembly can
    ''' read and assign them, and they start as Nothing.
    ''' </summary>
    Friend _audioConfig As AudioConfig
    Friend _channelGroup As ChannelGroup
    Friend _channelGroupPre As ChannelGroup
    Friend _mixerEngine As AudioStream
    ''' <summary>
    ''' Array of Single values that starts as Nothing, so code reading it must check for Nothing or
    ''' ensure it was assigned first.
    ''' </summary>
    Friend _gainTable As Single()
    Friend _processorHost As CallPanelBase

    ''' <summary>
    ''' Declared without a size, so it stays Nothing until an array is assigned to it.
    ''' </summary>
    Private _sliders() As UISlider
    ''' <summary>
    ''' Starts False; a flag like this typically lets event handlers ignore control changes while
    ''' values are being loaded into the controls.
    ''' </summary>
    Private _isInitialized As Boolean = False
    ''' <summary>
    ''' Both state fields are typed Object, so any stored value needs a cast before use.
    ''' </summary>
    Private _sliderState As Object
    Private _pluginState As Object
    ''' <summary>
    ''' VB array bounds are upper indexes, so _meters(15) has 16 slots, 0 through 15, each Nothing
    ''' at first.
    ''' </summary>
    Private _meters(15) As UIMeter

    ''' <summary>
    ''' Starts False, _presetName starts as an empty string rather than Nothing, and _isEnabled
    ''' starts True.
    ''' </summary>
    Private _isMetering As Boolean = False
    Private _presetName As String = ""
    Private _isEnabled As Boolean = True

    ''' <summary>
    ''' InitializeComponent must run before any control field is used, because the fields are
    ''' Nothing until it creates them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form's Dispose still runs even if disposing the
        ' component container throws.
        Try
            ' When disposing is False the call comes from finalization, and managed objects such
            ' as the container must not be touched, so the container is released only on an
            ' explicit Dispose.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' Passing disposing through lets the base form release its own handle and child
            ' controls on the same path.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' Load is raised once, just before the form is first shown, so the theme is applied after
    ''' every control already exists.
    ''' </summary>
    Private Sub frmAudioSettings_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' Passing Me hands the whole form to the theme store, which can then reach the child
        ' controls beneath it.
        ThemeStore.InitializeComponentWithStore(Me)
    End Sub

End Class
End Namespace
