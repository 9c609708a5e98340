' Declares COM interop contracts and integer enumerations; nothing here runs on its own. Three
' interfaces are imported from native COM: a timer service that creates or looks up timers, the
' timer itself, and a sink that native code calls back. A fourth interface reports audio sample
' counters. Every interface method uses PreserveSig, so callers receive the raw HRESULT as an
' Integer and must check it themselves instead of catching exceptions.
Imports System.Runtime.InteropServices

Namespace calneRel

    ''' <summary>
    ''' Because these are IUnknown-based interfaces, the declared method order fixes the vtable
    ''' slots, so reordering, inserting or removing a method makes calls land on the wrong native
    ''' function.
    ''' </summary>
    <ComImport(), Guid("3050f35f-98b5-11cf-bb82-00aa00bdce0b"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface ITimerService
        <PreserveSig()>
        Function CreateTimer(pReferenceTimer As ITimer, ByRef ppNewTimer As ITimer) As Integer
        <PreserveSig()>
        Function GetNamedTimer(rguidName As Guid, ByRef ppTimer As ITimer) As Integer
        <PreserveSig()>
        Function SetNamedTimerReference(rguidName As Guid, pReferenceTimer As ITimer) As Integer
    End Interface

    <ComImport(), Guid("3050f360-98b5-11cf-bb82-00aa00bdce0b"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface ITimer
        <PreserveSig()>
        Function Advise(vTimeMin As Object, vTimeMax As Object, vTimeInterval As Object, dwFlags As UInteger, pTimerSink As ITimerSink, ByRef pdwCookie As UInteger) As Integer
        <PreserveSig()>
        Function Unadvise(dwCookie As UInteger) As Integer
        <PreserveSig()>
        Function Freeze(fFreeze As Boolean) As Integer
        <PreserveSig()>
        Function GetTime(ByRef pvTime As Object) As Integer
    End Interface

    <ComImport(), Guid("3050f361-98b5-11cf-bb82-00aa00bdce0b"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface ITimerSink
        <PreserveSig()>
        Function OnTimer(vtimeAdvise As Object) As Integer
    End Interface

    ''' <summary>
    ''' Source sits at 100, away from the 0–2 group, so code that range-checks these values must
    ''' treat it separately.
    ''' </summary>
    Public Enum InputAspectRatioType As Integer
        Widescreen = 1
        Normal = 0
        Anamorphic = 2
        Source = 100
    End Enum

    Public Enum InputCategory As Integer
        All = 0
        Red = 1
        Green = 2
        Orange = 3
        Purple = 4
        Aqua = 5
        Blue = 6
        Search = 100
    End Enum

    Public Enum InputRenderFlags As Integer
        None = 0
        ExcludePreviewOverlays = 1
        ExcludeInputOverlays = 2
    End Enum

    ''' <summary>
    ''' The values are spaced rather than consecutive, so a new member can go between existing ones
    ''' without renumbering stored values.
    ''' </summary>
    Public Enum InputTriggerType As Integer
        OnCompletion = 0
        OnTransitionIn = 10
        OnTransitionOut = 20
        OnOverlayIn = 30
        OnOverlayOut = 40
        OnAudioMeterDB6 = 45
        OnAudioMeterDB12 = 47
        OnAudioMeterDB18 = 50
        OnCountdownCompleted = 60
        OnCallConnected = 70
        OnCallDisconnected = 80
    End Enum

    Public Enum InputsMessageEventType As Integer
        Up = 10
        Down = 20
        Move = 30
        DragDrop = 40
        DragOver = 50
        DoubleClick = 60
        Leave = 80
    End Enum

    ''' <summary>
    ''' Without PreserveSig, a failing HRESULT would be thrown as an exception instead of returned,
    ''' and the ByRef values would be the only outputs.
    ''' </summary>
    <Guid("D616F393-D622-11CE-AAC5-0020AF0B99B9"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface IvMixAudio
        <PreserveSig()>
        Function get_DroppedSamples(ByRef pSamples As Integer) As Integer
        <PreserveSig()>
        Function get_MissedSamples(ByRef pSamples As Integer) As Integer
        <PreserveSig()>
        Function get_LastMemoryTime(ByRef pLastMemoryTime As Long) As Integer
    End Interface

    ''' <summary>
    ''' Names with ERR carry negative values and names with WRN carry positive ones, so testing the
    ''' sign separates failures from warnings.
    ''' </summary>
    Friend Enum MFXERR As Integer
        MFX_ERR_NONE = 0
        MFX_ERR_UNKNOWN = -1
        MFX_ERR_NULL_PTR = -2
        MFX_ERR_UNSUPPORTED = -3
        MFX_ERR_MEMORY_ALLOC = -4
        MFX_ERR_NOT_ENOUGH_BUFFER = -5
        MFX_ERR_INVALID_HANDLE = -6
        MFX_ERR_LOCK_MEMORY = -7
        MFX_ERR_NOT_INITIALIZED = -8
        MFX_ERR_NOT_FOUND = -9
        MFX_ERR_MORE_DATA = -10
        MFX_ERR_MORE_SURFACE = -11
        MFX_ERR_ABORTED = -12
        MFX_ERR_DEVICE_LOST = -13
        MFX_ERR_INCOMPATIBLE_VIDEO_PARAM = -14
        MFX_ERR_INVALID_VIDEO_PARAM = -15
        MFX_ERR_UNDEFINED_BEHAVIOR = -16
        MFX_ERR_DEVICE_FAILED = -17
        MFX_ERR_MORE_BITSTREAM = -18
        MFX_WRN_IN_EXECUTION = 1
        MFX_WRN_DEVICE_BUSY = 2
        MFX_WRN_VIDEO_PARAM_CHANGED = 3
        MFX_WRN_PARTIAL_ACCELERATION = 4
        MFX_WRN_INCOMPATIBLE_VIDEO_PARAM = 5
        MFX_WRN_VALUE_NOT_CHANGED = 6
        MFX_WRN_OUT_OF_RANGE = 7
        MFX_WRN_FILTER_SKIPPED = 10
        ''' <summary>
        ''' MFX_TASK_DONE shares 0 with MFX_ERR_NONE, so converting 0 back to a name can yield
        ''' either one.
        ''' </summary>
        MFX_TASK_DONE = 0
        MFX_TASK_WORKING = 8
        MFX_TASK_BUSY = 9
    End Enum

    ''' <summary>
    ''' Each JogWheel value is ten times the multiplier in its name, for example JogWheel5X = 50.
    ''' </summary>
    Public Enum MIDIValueType As Integer
        [Default] = 0
        JogWheel = 10
        JogWheel2X = 20
        JogWheel5X = 50
        JogWheel10X = 100
    End Enum

    Public Enum MP4Format As Integer
        H264Baseline = 0
        H264Main = 1
        H264High = 5
        HEVCMain = 20
    End Enum

    ''' <summary>
    ''' The usable standards lie strictly between keMvVideoStandard_Invalid (0) and
    ''' keMvVideoStandard_Last (17), so 1 through 16 pass a range check.
    ''' </summary>
    Friend Enum MV_VIDEO_STANDARD As Integer
        keMvVideoStandard_Invalid = 0
        keMvVideoStandard_NTSC = 1
        keMvVideoStandard_PAL = 2
        keMvVideoStandard_720p_50_fps = 3
        keMvVideoStandard_720p_60_fps = 4
        keMvVideoStandard_720p_59_94_fps = 5
        keMvVideoStandard_1080i_25_fps = 6
        keMvVideoStandard_1080psf_25_fps = 7
        keMvVideoStandard_1080p_25_fps = 8
        keMvVideoStandard_1080i_29_97_fps = 9
        keMvVideoStandard_1080psf_29_97_fps = 10
        keMvVideoStandard_1080p_29_97_fps = 11
        keMvVideoStandard_1080p_30_fps = 12
        keMvVideoStandard_1080psf_23_98_fps = 13
        keMvVideoStandard_1080p_23_98_fps = 14
        keMvVideoStandard_1080psf_24_fps = 15
        keMvVideoStandard_1080p_24_fps = 16
        keMvVideoStandard_Last = 17
    End Enum

    ''' <summary>
    ''' Under the MIDI standard, a channel message's status byte adds the zero-based channel number
    ''' to its code, so NoteOn on channel index 2 is 144 + 2 = 146. Byte is wide enough for every
    ''' code up to 255.
    ''' </summary>
    Public Enum MidiCommandCode As Byte
        AutoSensing = 254
        ChannelAfterTouch = 208
        ContinueSequence = 251
        ControlChange = 176
        Eox = 247
        KeyAfterTouch = 160
        MetaEvent = 255
        NoteOff = 128
        NoteOn = 144
        PatchChange = 192
        PitchWheelChange = 224
        StartSequence = 250
        StopSequence = 252
        Sysex = 240
        TimingClock = 248
    End Enum

    ''' <summary>
    ''' Members are listed in alphabetical order, not by value, so the declaration order does not
    ''' match the numeric order.
    ''' </summary>
    Public Enum MidiMessageType As Integer
        Close = 962
        Data = 963
        [Error] = 965
        LongData = 964
        LongError = 966
        MoreData = 972
        Open = 961
        OutClose = 968
        OutDone = 969
        OutOpen = 967
    End Enum

    Public Enum MidiOutTechnology As Integer
        FMSynth = 4
        MidiMapper = 5
        MidiPort = 1
        SoftwareSynth = 7
        SquareWaveSynth = 3
        Synth = 2
        WaveTableSynth = 6
    End Enum

End Namespace
