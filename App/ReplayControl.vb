' Declares the controls and the runtime state of a replay user control: buttons, panels, an event
' list with its columns, context menus, a timer and labels, plus private fields for marks, speed,
' channel and playback flags. The constructor builds the controls first, then styles the list,
' attaches the given recorder, sets tooltips and prepares the buttons, in that order. Each later
' step works on controls that only exist once InitializeComponent has run. Dispose frees the
' component container and then defers to the base control.
Imports calneRel.Replay

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class ReplayControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Container for non-visual components that Dispose releases; it may stay Nothing, which is why
    ''' Dispose checks it before use.
    ''' </summary>
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are declared WithEvents, any method with a Handles clause naming one of
    ''' them is attached when the field is assigned and detached when it is reassigned, so swapping
    ''' a control instance moves its handlers to the new instance.
    ''' </summary>
    Friend WithEvents pRTabBar As System.Windows.Forms.Panel
    Friend WithEvents cmdEvents4 As ActionButton
    Friend WithEvents cmdEvents3 As ActionButton
    Friend WithEvents cmdEvents2 As ActionButton
    Friend WithEvents cmdEvents1 As ActionButton
    Friend WithEvents lstReplayEvents As ReplayEventList
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents pReplayTimer As System.Windows.Forms.Panel
    Friend WithEvents cmdRPlayPause As ActionButton
    Friend WithEvents cmdRMark20 As ActionButton
    Friend WithEvents cmdRMark10 As ActionButton
    Friend WithEvents cmdRMark5 As ActionButton
    Friend WithEvents cmdRMarkOut As ActionButton
    Friend WithEvents cmdRMarkIn As ActionButton
    Friend WithEvents tReplayPosition As DefaultReplayMiniPanel
    Friend WithEvents cmdReplayLive As ActionButton
    Friend WithEvents cmdReplayBPreview As ActionButton
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handler can touch the controls
    ''' here without marshalling.
    ''' </summary>
    Friend WithEvents timUpdate As System.Windows.Forms.Timer
    Friend WithEvents cmdRecButton As ActionButton
    Friend WithEvents cmdConfig As ActionButton
    Friend WithEvents cmdExport As ActionButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblPreview As System.Windows.Forms.Label
    Friend WithEvents cmdSpeed100 As ActionButton
    Friend WithEvents cmdSpeed50 As ActionButton
    Friend WithEvents cmdSpeed25 As ActionButton
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' Context menus are components rather than child controls, so they are not disposed through
    ''' the control tree like panels and buttons.
    ''' </summary>
    Friend WithEvents cPlayMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tmPlayAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmPlaySelected As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmPlaySequentally As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tSpeed As DefaultReplayMiniPanel
    Friend WithEvents cmdMusic As ActionButton
    Friend WithEvents pPositionHolder As System.Windows.Forms.Panel
    Friend WithEvents cmdPAngle4 As ActionButton
    Friend WithEvents cmdPAngle3 As ActionButton
    Friend WithEvents cmdPAngle2 As ActionButton
    Friend WithEvents cmdPAngle1 As ActionButton
    Friend WithEvents cmdSpeed75 As ActionButton
    Friend WithEvents cEditMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tmRemoveEvents As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdLoop As ActionButton
    Friend WithEvents cmdSwap As ActionButton
    Friend WithEvents cmdPlayLast As ActionButton
    Friend WithEvents cmdPlayEventsMenu As ActionButton2
    Friend WithEvents cmdSpeed33 As ActionButton
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents pControlHolder As System.Windows.Forms.Panel
    Friend WithEvents cmdMonitors As ActionButton
    Friend WithEvents lblRemaining As System.Windows.Forms.Label
    Friend WithEvents pPositionLabelHolder As System.Windows.Forms.Panel
    Friend WithEvents pPlayback As System.Windows.Forms.Panel
    Friend WithEvents lblReplayTime As ProgressLabel
    Friend WithEvents cmdAAngle4 As ActionButton
    Friend WithEvents cmdAAngle3 As ActionButton
    Friend WithEvents cmdAAngle2 As ActionButton
    Friend WithEvents cmdAAngle1 As ActionButton
    Friend WithEvents lblA As System.Windows.Forms.Label
    Friend WithEvents cmdReplayAPreview As ActionButton
    Friend WithEvents pControl As System.Windows.Forms.Panel
    Friend WithEvents cmdPrevious As ActionButton
    Friend WithEvents cmdNext As ActionButton
    Friend WithEvents cmdSearch As ActionButton
    Friend WithEvents cmdSearchClear As ActionButton
    Friend WithEvents txtSearch As System.Windows.Forms.ComboBox
    Friend WithEvents pSpeedHolder As System.Windows.Forms.Panel
    Friend WithEvents cmdSwitch As ActionButton
    Friend WithEvents cmdJumpNow As ActionButton
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents tmPlayID As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdEvents8 As ActionButton
    Friend WithEvents cmdEvents7 As ActionButton
    Friend WithEvents cmdEvents6 As ActionButton
    Friend WithEvents cmdEvents5 As ActionButton
    Friend WithEvents cmdChannelAB As ActionButton
    Friend WithEvents cmdChannelB As ActionButton
    Friend WithEvents cmdChannelA As ActionButton
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader12 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader13 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdAAngle8 As ActionButton
    Friend WithEvents cmdAAngle7 As ActionButton
    Friend WithEvents cmdAAngle6 As ActionButton
    Friend WithEvents cmdBAngle5 As ActionButton
    Friend WithEvents cmdAAngle5 As ActionButton
    Friend WithEvents cmdBAngle6 As ActionButton
    Friend WithEvents cmdBAngle7 As ActionButton
    Friend WithEvents cmdBAngle8 As ActionButton
    Friend WithEvents cmdEvents20 As ActionButton
    Friend WithEvents cmdEvents19 As ActionButton
    Friend WithEvents cmdEvents18 As ActionButton
    Friend WithEvents cmdEvents17 As ActionButton
    Friend WithEvents cmdEvents16 As ActionButton
    Friend WithEvents cmdEvents15 As ActionButton
    Friend WithEvents cmdEvents14 As ActionButton
    Friend WithEvents cmdEvents13 As ActionButton
    Friend WithEvents cmdEvents12 As ActionButton
    Friend WithEvents cmdEvents11 As ActionButton
    Friend WithEvents cmdEvents10 As ActionButton
    Friend WithEvents cmdEvents9 As ActionButton
    Friend WithEvents tmCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColumnHeader14 As System.Windows.Forms.ColumnHeader
    Friend WithEvents tmDuplicate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmPasteBefore As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cPositionMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmdPositionZoom As ActionButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tMoveTo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tCopyTo As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Plain state fields follow; unlike the controls above they raise no events and are set only
    ''' by code in this class.
    ''' </summary>
    Private _isInitialized As Boolean = False
    Private _channelIndex As Integer = 0
    ''' <summary>
    ''' The button arrays start as Nothing and must be filled before any code indexes them.
    ''' </summary>
    Private _speedButtons As ActionButton()
    Private _angleAButtons As ActionButton()
    Private _angleBButtons As ActionButton()
    Private _eventButtons As ActionButton()
    Private _replayStartTicks As Long
    Private _replayEndTicks As Long
    Private _currentSearch As String
    Private _lastTicks As Long
    ''' <summary>
    ''' Several Boolean flags start False explicitly, matching their default, so the control begins
    ''' unpaused, not seeking, not dragging and not live.
    ''' </summary>
    Private _isPaused As Boolean = False
    Private _isSeeking As Boolean = False
    Private _isDragging As Boolean = False
    Private _isUpdating As Boolean = False
    Private _speedIndex As Integer
    Private _channelIndex2 As Integer
    Private _isLoaded As Boolean = False
    Private _scrollAmount As Single = 0F
    Private _positionTicks As Long = 0L
    Private _selectedEventName As String = ""
    Private _currentEvent As ChannelInfo
    Private _isMarking As Boolean
    Private _expanded As Boolean
    ''' <summary>
    ''' Field initializers run right after MyBase.New in the constructor, so this tooltip object
    ''' already exists when ApplyToolTips is called.
    ''' </summary>
    Private _toolTip As System.Windows.Forms.ToolTip = MessageDialogs.CreateToolTip()
    Private _dropDownOpen As Boolean = False
    ''' <summary>
    ''' Starts at 8 while twenty cmdEvents buttons are declared above, so this value and the button
    ''' count are separate quantities.
    ''' </summary>
    Private _maxEvents As Integer = 8
    ''' <summary>
    ''' Both marks start at -1 rather than 0, so a test for -1 can tell an unset mark apart from a
    ''' mark placed at tick zero.
    ''' </summary>
    Private _markInTicks As Long = -1L
    Private _markOutTicks As Long = -1L
    Private _isBusy As Boolean
    ''' <summary>
    ''' Also starts at -1, the same unset convention as the marks.
    ''' </summary>
    Private _previewTicks As Long = -1L
    Private _lastUpdateTime As DateTime
    ''' <summary>
    ''' New Integer(1) {} gives an upper bound of 1, so the array holds two elements, both 0; an
    ''' index of 2 or more throws IndexOutOfRangeException.
    ''' </summary>
    Private _speedSteps As Integer() = New Integer(1) {}
    Private _isAutoPlay As Boolean
    Private _isLive As Boolean = False
    ''' <summary>
    ''' A Double starting at 1.0, which differs from the Integer speed index and the speed-step
    ''' array kept beside it.
    ''' </summary>
    Private _playbackSpeed As Double = 1.0
    Private _host As ReplayRecorder
    ''' <summary>
    ''' The control starts in the AB channel mode unless code changes it later.
    ''' </summary>
    Private _channelMode As ReplayChannelMode = ReplayChannelMode.AB
    Private _actionHandler1 As ActionHandler1
    Private _actionHandler2 As ActionHandler2
    Private _actionHandler3 As ActionHandler3
    Private _actionHandler4 As ActionHandler4
    Private _actionHandler5 As ActionHandler5
    Private _actionHandler6 As ActionHandler6
    Private _actionHandler7 As ActionHandler7
    Private _actionHandler8 As ActionHandler8
    Private _actionHandler9 As ActionHandler9
    Private _actionHandler10 As ActionHandler10
    Private _actionHandler11 As ActionHandler11
    Private _actionHandler12 As ActionHandler12
    Private _actionHandler13 As ActionHandler13
    Private _actionHandler14 As ActionHandler14
    Private _actionHandler15 As ActionHandler15
    Private _actionHandler16 As ActionHandler16
    Private _actionHandler17 As ActionHandler17
    Private _actionHandler18 As ActionHandler18
    Private _actionHandler19 As ActionHandler19
    Private _actionHandler20 As ActionHandler20
    Private _actionHandler21 As ActionHandler21
    Private _actionHandler22 As ActionHandler22
    Private _actionHandler23 As ActionHandler23
    Private _actionHandler24 As ActionHandler24
    Private _actionHandler25 As ActionHandler25
    Private _actionHandler26 As ActionHandler26
    Private _actionHandler27 As SpeedState
    Private _actionHandler28 As ActionHandler28
    Private _actionHandler29 As ActionHandler29
    Private _actionHandler30 As ActionHandler30
    Private _actionHandler31 As ActionHandler31
    Private _actionHandler32 As ActionHandler32
    Private _actionHandler33 As ActionHandler33
    Private _actionHandler34 As ActionHandler34
    Private _actionHandler35 As ActionHandler35
    Private _actionHandler36 As ActionHandler36
    Private _actionHandler37 As ActionHandler37
    Private _actionHandler38 As ActionHandler38
    Private _actionHandler39 As ActionHandler39
    Private _actionHandler40 As ActionHandler40
    Private _actionHandler41 As ActionHandler41
    Private _actionHandler42 As ActionHandler42
    Private _actionHandler43 As ActionHandler43
    Private _actionHandler44 As ActionHandler44
    ''' <summary>
    ''' Both channel event arrays stay Nothing until assigned, so reading their Length before that
    ''' throws NullReferenceException.
    ''' </summary>
    Private _eventsA As ChannelInfo()
    Private _eventsB As ChannelInfo()

    ''' <summary>
    ''' The recorder arrives only through this constructor, so a parameterless designer constructor
    ''' is not available for this control.
    ''' </summary>
    Sub New(ByVal recorder As ReplayRecorder)

        ' Calling MyBase.New first lets the UserControl set up its handle state and runs this
        ' class's field initializers before any control is created.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Styling has to follow InitializeComponent, because the list it styles is created there.
        ListViewStyler.ApplyStyle(ChannelList)
        ' The recorder is attached before tooltips and buttons are set up, so those later steps
        ' run with it already in place.
        AttachRecorder(recorder)
        ApplyToolTips()
        ' Button setup runs last, after every control, the tooltip object and the recorder exist.
        InitializeButtons()
    End Sub

    ''' <summary>
    ''' With Just My Code enabled, the debugger steps over this method instead of into it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base control releases its handle and children even if
        ' disposing the container throws.
        Try
            ' When disposing is False the call comes from finalization, where other managed
            ' objects may already be finalized, so the container is disposed only on an explicit
            ' Dispose.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' Passing the same disposing flag lets the base class follow the same managed versus
            ' finalizer split for its own resources.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
