' Turns error codes into exceptions with display text, and sends a one-line start request to a
' named pipe on the local machine. CALNERELException holds an error code and a source string. Its
' message comes from the shared GetErrorString lookup, which picks built-in text for the code and
' then lets AppState.ErrorTexts, when it is set, replace that text. calneRelServiceClient.Startup
' first checks that the pipe named by SERVICE_NAME can be reached, then connects for writing,
' sends the word Startup and closes. When the pipe cannot be reached, it throws
' calneRelServiceException instead. The exception part and the pipe part share no state and never
' call each other.
Imports System.IO.Pipes
Imports System.IO

Namespace calneRel
''' <summary>
''' Besides the base Exception data, this exception keeps two values of its own: an error code and a
''' source string. The constructors set both, and ErrorCode and Source read them back. Only Source
''' can be changed afterwards, through its setter.
''' </summary>
<Serializable>
Public Class CALNERELException

    Inherits System.Exception

    ''' <summary>
    ''' Only the constructor that takes a code assigns this field. After the other two constructors
    ''' it stays at the default value of the CALNERELError type, so ErrorCode returns that default.
    ''' </summary>
    Private m_ErrorCode As CALNERELError

    ''' <summary>
    ''' Backing store for the overridden Source property. Every constructor assigns it, so Source
    ''' never falls back to the base Exception behaviour. The property setter can replace it later.
    ''' </summary>
    Private m_Source As String

    ''' <summary>
    ''' Wraps another exception: the message is copied from innerException, and the original is kept
    ''' as InnerException. innerException must not be Nothing, because its Message is read in the
    ''' MyBase.New call before any line of this body runs. That would throw a NullReferenceException
    ''' instead.
    ''' </summary>
    Public Sub New(ByVal innerException As System.Exception, ByVal source As String)
        ' The wrapped message is used as it stands. No code lookup or ErrorTexts rewrite applies
        ' on this path.
        MyBase.New(innerException.Message, innerException)
        m_Source = source
    End Sub

    ''' <summary>
    ''' Fixed message and source with no inner exception. ErrorCode keeps the default described
    ''' above.
    ''' </summary>
    Public Sub New()
        MyBase.New("Undefined Error")
        m_Source = "Unknown"
    End Sub

    ''' <summary>
    ''' The message is built once, here, from the code, including any rewrite AppState.ErrorTexts gives
    ''' at this moment. A later change to Timer does not alter an exception that already exists.
    ''' </summary>
    Public Sub New(ByVal e As CALNERELError, ByVal source As String, ByVal innerException As Exception)
        ' GetErrorString is Shared, so it can run inside the MyBase.New argument list before this
        ' instance exists. The text is fixed at this point, and the code and source are stored
        ' only after the base constructor returns.
        MyBase.New(GetErrorString(e), innerException)
        m_ErrorCode = e
        m_Source = source
    End Sub

    ''' <summary>
    ''' Callers can branch on this value instead of comparing Message. Message may differ from the
    ''' built-in text once AppState.ErrorTexts has rewritten it.
    ''' </summary>
    Public ReadOnly Property ErrorCode() As CALNERELError
        Get
            Return m_ErrorCode
        End Get
    End Property


    ''' <summary>
    ''' Overrides Exception.Source so that reading it returns the string stored at construction. For
    ''' example, an exception built with source "Recording" reports Source "Recording", not a value
    ''' the base class works out from the throwing code.
    ''' </summary>
    Public Overrides Property Source() As String
        Get
            Return m_Source
        End Get
        Set(ByVal value As String)
            m_Source = value
        End Set
    End Property

    ''' <summary>
    ''' Maps a code to display text in two stages. A Select Case picks the built-in English text,
    ''' then the optional rewrite at the end may replace it. The function is Shared, so the
    ''' constructor above can call it without an instance. The result is never Nothing from the
    ''' built-in stage, but the final value is whatever the rewrite returns.
    ''' </summary>
    Shared Function GetErrorString(ByVal e As CALNERELError) As String
        Dim sError As String = "Undefined Error"
        ' Select Case runs the first Case that matches and skips the rest. If two code names ever
        ' had the same value, the text of the earlier Case would be used for both.
        Select Case e
            ' Each Case assigns one literal to sError and nothing else. No other state is touched,
            ' so the order of these cases only matters in the shared-value situation described
            ' above.
            Case CALNERELError.RECORDING_NOT_READY
                sError = "Recording has not been configured"
            Case CALNERELError.EMPTY_FILENAME
                sError = "Filename cannot be left blank"
            Case CALNERELError.DIRECT3D_SYSTEM_COPY_NOT_SUPPORTED
                ' vbCrLf puts the second sentence on its own line wherever the message is
                ' displayed. The underscore-continued cases below join their parts the same way
                ' into a single string.
                sError = "Recording is not supported by the installed graphics hardware. " & vbCrLf & "Performance will be adversely affected"
            Case CALNERELError.DIRECT3D_HARDWARE_NOT_SUPPORTED
                sError = "Graphics hardware is not supported. " & vbCrLf & "DirectX 9 compatible hardware required."
            Case CALNERELError.CROSSBAR_NOT_FOUND
                sError = "Crossbar device could not be found"
            Case CALNERELError.CAPTURE_NOT_FOUND
                sError = "Capture device could not be found"
            Case CALNERELError.POWERPOINT_LOAD_SLIDE_ERROR
                sError = "Could not load Slide, please ensure PowerPoint is closed and try again."
            Case CALNERELError.EXTERNAL_RENDERER_NOT_FOUND
                sError = "External Renderer Not Found"
            ' The two external output codes differ only in which settings page they point to. The
            ' second also tells the user how to turn that output off when it is not used.
            Case CALNERELError.EXTERNAL_OUTPUT_DEVICE_NOT_FOUND_1
                sError = "Device not found or selected under Settings - External Output. " & _
                        "Please check the settings and try again."
            Case CALNERELError.EXTERNAL_OUTPUT_DEVICE_NOT_FOUND_2
                sError = "Device not found or selected under Settings - External Output - External 2." & vbCrLf & _
                "Check the settings or if you are not using External 2, untick the External Renderer checkbox in the External 2 tab."
            Case CALNERELError.EXPIRED
                sError = "This Program has Expired, please visit http://www.videomixer.example/ for an updated version."
            ' The NOT_NUMBER codes all follow one pattern: the field name followed by "must be a
            ' number." A new numeric field needs its own Case here; without one, its message falls
            ' through to the code name in Case Else.
            Case CALNERELError.BITRATE_NOT_NUMBER
                sError = "BitRate must be a number."
            Case CALNERELError.WIDTH_NOT_NUMBER
                sError = "Width must be a number."
            Case CALNERELError.HEIGHT_NOT_NUMBER
                sError = "Height must be a number."
            Case CALNERELError.FPS_NOT_NUMBER
                sError = "FPS must be a number."
            Case CALNERELError.PORT_NOT_NUMBER
                sError = "Port must be a number."
            Case CALNERELError.QUALITY_NOT_NUMBER
                sError = "Quality must be a number."
            Case CALNERELError.DELAY_NOT_NUMBER
                sError = "Delay must be a number."
            Case CALNERELError.WMV_FORMAT_INVALID
                sError = "WMV Format is not valid."
            Case CALNERELError.WMV_PORT_IN_USE
                sError = "Streaming Port is currently in use."
            Case CALNERELError.CAPTURE_RESOLUTION_NOT_SUPPORTED
                sError = "Capture Resolution is not supported by this device."
            Case CALNERELError.CAPTURE_PIN_NOT_FOUND
                sError = "Capture Pin could not be found."
            Case CALNERELError.CAPTURE_ANALOG_FORMAT
                sError = "Could not set Analog Format."
            Case CALNERELError.CAPTURE_CONFIGURE_CROSSBAR
                sError = "Could not Configure Crossbar."
            Case CALNERELError.CAPTURE_CONNECT_AUDIO
                sError = "Could not Connect Audio."
            Case CALNERELError.RENDER_PIN
                sError = "Could not Render Output."
            Case CALNERELError.VMR9_INIT
                sError = "Could not Configure VMR."
            Case CALNERELError.ASF_WRITER_NOT_FOUND
                sError = "ASF Writer could not be found."
            Case CALNERELError.WINDOWS_MEDIA_SERVICE_INTERFACE_NOT_FOUND
                sError = "Windows Media Service Interface could not be found."
            Case CALNERELError.WINDOWS_MEDIA_PROFILE_MANAGER_NOT_FOUND
                sError = "Windows Media Profile Manager could not be found."
            Case CALNERELError.ASF_WRITER_CONFIG_NOT_FOUND
                sError = "ASF Writer Configuration not found."
            Case CALNERELError.WINDOWS_MEDIA_PROFILE_SETTINGS_NOT_COMPATIBLE
                sError = "Windows Media Profile Settings are not compatible."
            ' Each registration outcome has its own Case, so the user sees why registration
            ' failed. The hardware-changed text below spans two lines through vbCrLf.
            Case CALNERELError.REGISTRATION_EXPIRED
                sError = "The current Registration Key has expired."
            Case CALNERELError.REGISTRATION_RENEWFAILED
                sError = "Unable to renew Registration Key, check your internet connection and try again."
            Case CALNERELError.REGISTRATION_SUBSCRIPTIONEXPIRED
                sError = "Subscription has expired, please check your account and try again."
            Case CALNERELError.REGISTRATION_INVALID
                sError = "The current Registration is invalid."
            Case CALNERELError.REGISTRATION_DIFFERENTMACHINE
                sError = "Hardware has changed. Activate your key at " & vbCrLf & " http://www.videomixer.example/activate"
            Case CALNERELError.REGISTRATION_CORRUPT
                sError = "The current Registration is corrupt, please try registering again."
            ' Every edition-limit message ends with the same upgrade sentence and web address,
            ' joined with vbCrLf. The text is repeated in each Case rather than shared, so
            ' changing that wording means editing every one of these cases.
            Case CALNERELError.CAPTURE_LIMIT_REACHED
                sError = "The Capture Input Limit in this Edition has been reached. " & _
                vbCrLf & "Upgrade calneRel to enable more features." & vbCrLf & "http://www.videomixer.example/upgrade"
            Case CALNERELError.INPUT_LIMIT_REACHED
                sError = "The Input Limit in this Edition has been reached. " & _
                vbCrLf & "Upgrade calneRel to enable more features." & vbCrLf & "http://www.videomixer.example/upgrade"
            ' Unlike most limit messages, this one says "enable this feature" instead of "enable
            ' more features". Only the first sentence is specific to the list input.
            Case CALNERELError.LIST_NOT_AVAILABLE
                sError = "The List Input is not available in this Edition of calneRel." & _
               vbCrLf & "Upgrade calneRel to enable this feature." & vbCrLf & "http://www.videomixer.example/upgrade"
            Case CALNERELError.RESOLUTION_LIMIT_EXCEEDED
                sError = "The selected resolution is not supported in this Edition of calneRel. " & _
                vbCrLf & "Upgrade calneRel to enable more features." & vbCrLf & "http://www.videomixer.example/upgrade"
            Case CALNERELError.AVI_RECORDING_NOT_SUPPORTED
                sError = "AVI Recording is not supported in this Edition of calneRel. " & _
                vbCrLf & "Upgrade calneRel to enable more features." & vbCrLf & "http://www.videomixer.example/upgrade"
            Case CALNERELError.WMV_RECORDING_NOT_SUPPORTED
                sError = "WMV Recording and Streaming is not supported in this Edition of calneRel. " & _
                vbCrLf & "Upgrade calneRel to enable more features." & vbCrLf & "http://www.videomixer.example/upgrade"
            Case CALNERELError.FEATURE_NOT_SUPPORTED
                sError = "This feature is not available in this Edition of calneRel. " & _
                vbCrLf & "Upgrade calneRel to enable more features." & vbCrLf & "http://www.videomixer.example/upgrade"
            Case CALNERELError.INPUT_TYPE_NOT_SUPPORTED
                sError = "The selected Input Type is not supported."
            Case CALNERELError.DIRECT3D_SHADERS_NOT_SUPPORTED
                sError = "calneRel requires a Graphics Card that supports Pixel Shader 2.0 or higher."
            Case CALNERELError.DEVICE_NOT_READY
                sError = "Device Not Ready"
            Case CALNERELError.NET_FRAMEWORK_35_REQUIRED
                ' Fixed text only. This function does not check the installed framework itself.
                sError = ".NET Framework 3.5 SP1 is required to run this software."
            Case CALNERELError.OVERLAY_LIMIT_REACHED
                sError = "Multiple Overlays are not supported in this Edition of calneRel. " & _
                vbCrLf & "Upgrade calneRel to enable more features." & vbCrLf & "http://www.videomixer.example/upgrade"
            Case CALNERELError.INPUT_FORMAT_NOT_SUPPORTED
                sError = "File Format Not Supported."
            Case CALNERELError.CAPTURE_DEVICE_IN_USE
                sError = "Capture Device is still in use, close any open programs and try again."
            Case CALNERELError.INVALID_HANDLE
                sError = "Invalid Handle."
            Case CALNERELError.INVALID_LENGTH
                sError = "Invalid Length."
            Case CALNERELError.VIDEO_SYSTEM_NOT_COMPATIBLE_WITH_FORMAT
                sError = "The selected Frame Rate is not compatible with this Recording Format."
            Case CALNERELError.CODEC_NOT_SUPPORTED
                sError = "Codec Not Supported. Try different Output Format under Settings, Performance."
            Case CALNERELError.WEB_BROWSER_NOT_FOUND
                sError = "Web Browser Could Not Be Found."
            Case CALNERELError.DVD_FILES_MISSING
                sError = "DVD Files Missing."
            Case CALNERELError.RENDERER_NOT_CONNECTED
                sError = "Video could not be connected. Please make sure an appropriate video codec for this format is installed."
            Case CALNERELError.INVALID_RENDERER
                sError = "Invalid Renderer."
            Case CALNERELError.DVD_NOT_FOUND
                sError = "DVD Could Not Be Found."
            Case CALNERELError.DVD_NAVIGATOR_NOT_FOUND
                sError = "DVD Navigator Could Not Be Found."
            Case CALNERELError.DESKTOP_CAPTURE_SOURCE_NOT_AVAILABLE
                sError = "Desktop Capture Source Is No Longer Available."
            Case CALNERELError.PRESET_NOT_FOUND
                sError = "Preset Not Found."
            Case CALNERELError.OUTPUT_POSITION_NOT_NUMERIC
                sError = "Output Position Values must be Numeric."
            Case CALNERELError.OUTPUT_POSITION_WIDTH_HEIGHT_ZERO
                sError = "Output Position Width and Height must be greater than zero."
            Case CALNERELError.PRESET_LOAD_ERROR
                sError = "Error Loading Preset."
            Case CALNERELError.INPUT_LOAD_ERROR
                sError = "Error Loading Input."
            Case CALNERELError.INVALID_MEDIA_TYPE
                sError = "Invalid Media Type."
            Case CALNERELError.INVALID_RESOLUTION
                sError = "Invalid Resolution."
            Case CALNERELError.SELECT_CAPTURE_DEVICE
                sError = "Select Capture Device."
            Case CALNERELError.SELECT_AUDIO_DEVICE
                sError = "Select Audio Device."
            Case CALNERELError.QUICKTIME_INIT_ERROR
                sError = "Error Initialising QuickTime."
            Case CALNERELError.QUICKTIME_NOT_INSTALLED
                sError = "QuickTime 7.6 or higher is not installed."
            Case CALNERELError.QUICKTIME_CONTEXT_ERROR
                sError = "QuickTime Context Error."
            Case CALNERELError.QUICKTIME_UNDEFINED_ERROR
                sError = "Undefined QuickTime Error."
            Case CALNERELError.INVALID_PORT
                sError = "Invalid Port."
            Case CALNERELError.INVALID_HOSTNAME
                sError = "Invalid Hostname/IP."
            Case CALNERELError.INVALID_LATENCY
                sError = "Invalid Latency."
            Case CALNERELError.INVALID_PASS_PHRASE
                ' The 10 to 79 character range appears only in this text, and nothing in this
                ' function checks it. If the real limit elsewhere changes, this string has to be
                ' changed to match.
                sError = "Invalid Passphrase, must be between 10 and 79 characters."
            Case CALNERELError.VC_H264_ENCODER_NOT_FOUND
                sError = "H264 encoder could not be found on this PC."

            Case CALNERELError.VC_HEVC_ENCODER_NOT_FOUND
                ' Blank lines between cases have no effect on matching. Each Case still ends where
                ' the next Case begins.
                sError = "HEVC encoder is not installed. This can be installed by searching for HEVC Video Extensions in the Windows 10 Microsoft Store."

            Case CALNERELError.FILE_FORMAT_NOT_RECOGNISED
                sError = "File Format Not Recognised."
            Case CALNERELError.TRANSITION_DURATION_NOT_NUMBER
                sError = "Duration is not a number or is invalid."
            Case CALNERELError.PLAYLIST_LOAD_ERROR
                sError = "PlayList Could Not Be Loaded."
            Case CALNERELError.EMPTY_DIRECTORY
                sError = "Directory Is Empty."
            Case CALNERELError.RECORDING_UNEXPECTED_ERROR
                sError = "Recording has stopped unexpectedly."
            Case CALNERELError.CAPTURE_DEVICE_LOAD_ERROR
                sError = "Capture Device could not be loaded, please check the device and try again."
            Case CALNERELError.PLAYLIST_NOT_FOUND
                sError = "PlayList could not be found."
            Case CALNERELError.PLAYLIST_RUNNING
                sError = "PlayList is currently running, please stop PlayList and try again."
            Case CALNERELError.DVSPLITTERPIN_NOT_FOUND
                sError = "DV Splitter Pin could not be found."
            Case CALNERELError.DVPIN_NOT_FOUND
                sError = "DV Pin could not be found."
            Case CALNERELError.HDVPIN_NOT_FOUND
                sError = "HDV Pin could not be found."
            Case CALNERELError.DVSPLITTER_NOT_FOUND
                sError = "DV Splitter could not be found."
            Case CALNERELError.MPEG2DEMULTIPLEXER_NOT_FOUND
                sError = "MPEG-2 Demultiplexer could not be found."
            Case CALNERELError.POWERPOINT_OPEN_ERROR
                sError = "Could not open PowerPoint presentation, make sure presentation is in correct format and PowerPoint is installed."
            Case CALNERELError.VIDEO_DELAY_MEMORY_LIMIT
                ' The memory figures are written into the string. This function does not read the
                ' process bitness, so both limits appear in the text in 32-bit and 64-bit builds
                ' alike.
                sError = "A maximum of 1GB of Buffer Memory (32GB under x64) is supported in this version of calneRel."
            Case CALNERELError.VIDEO_DELAY_NOT_ENOUGH_MEMORY
                sError = "Not enough free memory to support this Buffer size."
            Case CALNERELError.MPEG2_ENCODER_NOT_FOUND
                sError = "Windows 7 or higher required for MPEG-2 support."
            Case CALNERELError.SHORTCUT_ALREADY_EXISTS
                sError = "Shortcut Already Exists."
            Case CALNERELError.SHORTCUT_INVALID_FORMAT
                sError = "Shortcut is in Invalid Format."
            Case CALNERELError.MPG_RECORDING_NOT_SUPPORTED
                sError = "MPEG Recording is not supported in this Edition of calneRel. " & _
                vbCrLf & "Upgrade calneRel to enable more features." & vbCrLf & "http://www.videomixer.example/upgrade"
            Case CALNERELError.MULTICORDER_NOT_SUPPORTED
                sError = "MultiCorder is not available in this Edition of calneRel. " & _
                vbCrLf & "Upgrade calneRel to enable more features." & vbCrLf & "http://www.videomixer.example/upgrade"
            Case CALNERELError.REPLAY_NOT_SUPPORTED
                sError = "Instant Replay is not available in this Edition of calneRel. " & _
                vbCrLf & "Upgrade calneRel to enable more features." & vbCrLf & "http://www.videomixer.example/upgrade"
            Case CALNERELError.SCRIPTING_NOT_SUPPORTED
                sError = "Scripting is not available in this Edition of calneRel. " & _
                vbCrLf & "Upgrade calneRel to enable more features." & vbCrLf & "http://www.videomixer.example/upgrade"
            Case CALNERELError.PTZ_NOT_SUPPORTED
                sError = "PTZ is not available in this Edition of calneRel." & _
                vbCrLf & "Upgrade calneRel to enable more features." & vbCrLf & "http://www.videomixer.example/upgrade"
            Case CALNERELError.SHORTCUT_SELECT_FUNCTION
                sError = "Please select a Function."
            Case CALNERELError.VIDEO_DELAY_IN_USE
                ' Several texts below state their own rule, such as one delay per source. The text
                ' only describes the rule, and the check itself is not made here.
                sError = "Only one Video Delay per Source may be used at a time."
            Case CALNERELError.VIDEO_DELAY_SOURCE_NOT_FOUND
                sError = "Video Delay Source Input could not be found."
            Case CALNERELError.PLAYLIST_INPUT_NOT_FOUND
                sError = "PlayList Input Not Found."
            Case CALNERELError.WEB_COULD_NOT_START
                sError = "Web Controller could not start. The port may already be in use."
            ' The message names three activities that have to be stopped first. The function
            ' returns the same text whatever is actually running.
            Case CALNERELError.STOP_RECORDING
                sError = "Stop Recording, External Output and Streaming before Opening a Preset."
            Case CALNERELError.DIRECT3D_NOT_INSTALLED
                sError = "Direct3D Not Found. Please install the latest version of DirectX 9."
            Case CALNERELError.NOT_SUPPORTED_UNDER_X64
                sError = "This feature does not support 64bit."
            Case CALNERELError.FILE_FORMAT_NEEDS_SOURCE_FILTER
                sError = "Windows needs an additional component installed to play this file format."
            Case CALNERELError.FILE_FORMAT_NEEDS_HAALI_FILTER
                sError = "Please install the Haali Media Splitter to play this file format."
            Case CALNERELError.COULD_NOT_EXPORT_SETTINGS
                sError = "Could not export settings."
            Case CALNERELError.COULD_NOT_IMPORT_SETTINGS
                sError = "Could not import settings. Check the file format is correct."
            Case CALNERELError.WASAPI_RECORDER_NOT_SUPPORTED
                sError = "Audio Engine requires Windows 7 or higher."
            Case CALNERELError.WASAPI_RECORDER_COULD_NOT_START
                sError = "Audio Engine could not start. Please ensure a sound device has been installed."
            Case CALNERELError.WASAPI_REQUIRED
                sError = "A connected Sound Card is required in this PC to use this Input."
            Case CALNERELError.TALLY_COM_PORT_NOT_AVAILABLE
                sError = "Tally Lights could not be loaded. COM Port is unavailable."
            Case CALNERELError.TALLY_ACTIVE_NOT_NUMBER
                sError = "Active Pin is not a number."
            Case CALNERELError.TALLY_PREVIEW_NOT_NUMBER
                sError = "Preview Pin is not a number."
            Case CALNERELError.MPEG2_BITRATE_NOT_COMPATIBLE_WITH_SIZE
                sError = "The selected MPEG2 BitRate is not compatible with this resolution."
            Case CALNERELError.UI_THREAD
                sError = "Invalid UI Thread."
            Case CALNERELError.CAPTURE_INTERLACED_SOURCE_REQUIRED
                sError = "Interlaced Frame Rate required for this Deinterlacing method."
            Case CALNERELError.CAPTURE_VIRTUALGENLOCK_REQUIRED
                sError = "Virtual GenLock is required for this Deinterlacing method."
            Case CALNERELError.CAPTURE_VMR_NOT_SUPPORTED
                sError = "VMR not supported with this Deinterlacing method."
            ' The text says the program will exit, but this function only returns text. Any exit
            ' has to be carried out by the code that shows the message.
            Case CALNERELError.CORRUPT
                sError = "This program has been modified and will now exit."
            Case CALNERELError.CORRUPT_CONFIGURATION
                sError = "calneRel has repaired a corrupt configuration file. Please restart calneRel to complete the repair."
            ' The doubling rule is written out in words. For example, a capture at 30 interlaced
            ' frames would need a system rate of 60 for this message to no longer apply; the
            ' numbers are not checked here.
            Case CALNERELError.CAPTURE_DOUBLE_FRAME_RATE_REQUIRED
                sError = "Bob Deinterlace requires a System Frame Rate that is double the Interlaced Capture Frame Rate."
            Case CALNERELError.REGISTRATION_INVALIDDATE
                sError = "The System Date is invalid."
            Case CALNERELError.WEB_NOT_STARTED
                sError = "The Web Controller has not been enabled. Please enable in settings and restart calneRel."

            Case CALNERELError.MPEG2_ENCODER_NOT_AVAILABLE
                sError = "The MPEG-2 Encoder requires Windows Media Center to be installed on this version of Windows."
            Case CALNERELError.RECORDING_START_TIMED_OUT
                sError = "Recording timed out waiting for first frame."
            Case CALNERELError.AUDIO_DEVICE_IN_USE_INPUT
                sError = "The selected Audio Device is already in use by an Input. Select a calneRel Audio device instead."
            Case CALNERELError.CODEC_NOT_FOUND
                sError = "A Video Codec has not been configured."
            Case CALNERELError.AUDIO_DELAY_NOT_SUPPORTED
                ' The -2000 to 2000 millisecond range exists only as text, like the other limits
                ' in these messages.
                sError = "Audio Delay supports a value between -2000 and 2000 milliseconds."
            Case CALNERELError.STINGER_CUT_POINT_NOT_NUMBER
                sError = "The Stinger Cut Point must be a number in milliseconds."
            Case CALNERELError.STINGER_CUT_POINT_GREATER_DURATION
                sError = "The Stinger Cut Point cannot be greater than the Duration."
            Case CALNERELError.INVALID_IMAGE_FORMAT
                sError = "Invalid Image Format."
            Case CALNERELError.VIDEO_DELAY_SOURCE_NOT_READY
                sError = "Video Source Not Ready."
            Case CALNERELError.INVALID_RECORDING_FILENAME_FORMAT
                sError = "Invalid Recording Filename Format. Missing one or more required options or contains invalid characters."
            Case CALNERELError.WINDOWS_7_REQUIRED
                sError = "Windows 7 or higher required."
            Case CALNERELError.WINDOWS_10_REQUIRED
                sError = "Windows 10 or higher required."
            Case CALNERELError.NAME_CANNOT_BE_EMPTY
                sError = "Name cannot be empty."
            Case CALNERELError.DIRECT3D_DEVICE_LOST
                sError = "The Graphics Driver has reported an error. calneRel will now reset to the last known good state."
            Case CALNERELError.RECORDING_NOT_ENOUGH_DISK_SPACE
                sError = "There is not enough disk space to continue this recording."
            Case CALNERELError.INPUT_KEY_IN_USE
                sError = "Input Key is already in use."
            Case CALNERELError.TIMED_OUT
                sError = "Timed Out waiting for a response."
            Case CALNERELError.INVALID_PARAMETERS
                sError = "Invalid Parameters."
            Case CALNERELError.MULTICORDER_SELECT_INPUT
                sError = "Highlight an Input first."
            Case CALNERELError.MULTICORDER_NOT_CONFIGURED
                sError = "MultiCorder has not been configured."
            Case CALNERELError.AAC_AUDIO_FORMAT_NOT_SUPPORTED
                sError = "The selected Audio Sample Rate and Channels are not supported by this Encoder."
            Case CALNERELError.PLAYLIST_ALREADY_EXISTS
                sError = "PlayList name already exists."
            Case CALNERELError.PLAYLIST_EMPTY
                sError = "PlayList has not been configured."
            Case CALNERELError.INPUT_NOT_FOUND
                sError = "Could not find input."
            Case CALNERELError.LIST_REQUIRES_ONE_ITEM
                sError = "List requires at least one item."
            ' Another limit stated only in the text. This function has no knowledge of the
            ' operating system version.
            Case CALNERELError.MP4_SIZE_LIMIT
                sError = "MP4 Recording has a maximum file size of 3.7GB under Windows 7"
            Case CALNERELError.EXTERNAL_RENDERER_IN_USE_OR_NOT_COMPATIBLE
                sError = "The selected External Renderer Device is in use or does not support the selected format. Please check your External Output settings and try again."
            Case CALNERELError.DV_DOES_NOT_SUPPORT_HD
                sError = "DV Video Encoder does not support recording to HD. Select another codec or choose the MPEG-2 or MP4 recording options."
            Case CALNERELError.SELECT_ITEM
                sError = "Select an item in the list first."
            Case CALNERELError.UYVY_REQUIRED
                sError = "Output Format must be set to UYVY for this Device."
            Case CALNERELError.OUTPUT_FRAMERATE_MISMATCH
                sError = "External Output Frame Rate must match calneRel Frame Rate."
            Case CALNERELError.STREAMING_AUDIO_BITRATE_NOT_SUPPORTED
                ' The text tells the user to change the bit depth in settings. Nothing here reads
                ' or changes that setting.
                sError = "The selected Audio Master Bit Rate is not support (32bit), please change this to 16 bit PCM in calneRel Settings under the Audio tab."
            Case CALNERELError.FLASH_NOT_INSTALLED
                sError = "Please install Adobe Flash Player for Internet Explorer to use this feature."
            Case CALNERELError.REPLAY_ALREADY_IN_USE
                sError = "Instant Replay is already in use. Only one session can be open at a time."
            Case CALNERELError.REPLAY_ERROR_SOURCE_CONFIGURATION
                sError = "One or more Cameras could not be configured for Instant Replay."
            Case CALNERELError.REPLAY_EVENT_NOT_FOUND
                sError = "Instant Replay Event could not be found."
            Case CALNERELError.REPLAY_MARK_VALUE_INVALID
                ' The 1 to 30 second range is in the text only. Whatever code rejects the value
                ' decides the real bounds.
                sError = "Mark value must be in seconds between 1 and 30 seconds long."
            Case CALNERELError.REPLAY_ONE_CHANNEL
                ' This one puts the upgrade address on a second line after a single combined
                ' sentence, unlike the three-part edition messages above.
                sError = "This version of Instant Replay supports one camera only. Upgrade calneRel to enable more features." & vbCrLf & "http://www.videomixer.example/upgrade"
            Case CALNERELError.REPLAY_SHORTCUT_VALUE_NOT_NEGATIVE
                sError = "Replay Shortcut Value cannot be negative."
            Case CALNERELError.REPLAY_SOURCE_ALREADY_IN_USE
                sError = "Source is already in use."
            Case CALNERELError.REPLAY_MULTICORDER_ERROR
                sError = "Instant Replay and MultiCorder cannot be used at the same time."
            Case CALNERELError.REPLAY_64BIT_REQUIRED
                sError = "Instant Replay requires the 64bit version of calneRel."
            Case CALNERELError.FFMPEG_RECORDING_FAILED
                sError = "FFMPEG Recording failed. Check the log file for more information."
            Case CALNERELError.FEATURE_64BIT_REQUIRED
                sError = "This feature requires the 64bit (x64) version of calneRel."
            Case CALNERELError.VIDEOCALL_NOT_SUPPORTED
                sError = "calneRel Call is not available in this Edition of calneRel. " & _
                vbCrLf & "Upgrade calneRel to enable more features." & vbCrLf & "http://www.videomixer.example/upgrade"
            Case CALNERELError.VIDEOCALL_SERVER_CONNECT_ERROR
                sError = "Could not connect to calneRel Call server, check your internet connection and try again."
            Case CALNERELError.VIDEOCALL_MAXIMUM_CALLS_REACHED
                sError = "The maximum number of calneRel Calls for this Edition has been reached. " & _
                vbCrLf & "Upgrade calneRel to enable additional calls." & vbCrLf & "http://www.videomixer.example/upgrade"
            Case CALNERELError.RECORDING_DIRECTORY_NOT_FOUND
                sError = "Recording directory could not be found. Please check that it exists and try again."
            Case CALNERELError.RECORDING_INVALID_FILENAME
                sError = "Recording filename is invalid. Please check the filename and try again."
            Case CALNERELError.VIDEOCALL_48_SAMPLE_RATE_REQUIRED
                ' The required sample rate of 48000 is part of the literal. If the requirement
                ' changes, this text has to be changed with it.
                sError = "calneRel Call requires the Audio Master Sample Rate to be 48000, this can be changed in the Audio tab under Settings"
            Case CALNERELError.VIDEOCALL_PASSWORD_NOT_FOUND
                sError = "calneRel Call Password is incorrect."
            Case CALNERELError.VIDEOCALL_INVALID_PASSWORD
                sError = "Password must be at least 8 characters in length."
            Case CALNERELError.VIDEOCALL_INVALID_NAME
                sError = "Please enter a Name to identify yourself on this call."
            Case CALNERELError.PRODUCTION_CLOCK_ALREADY_ADDED
                sError = "Production Clocks Input has already been created. Only one can be active at a time."
            Case CALNERELError.AUDIO_BUS_NOT_ENABLED
                sError = "This Audio Bus needs to be enabled in Settings -> Audio Outputs first."
            Case CALNERELError.RECORDING_AUDIO_CHANNELS_NOT_SUPPORTED
                sError = "This recording format does not support more than 2 Audio Channels."
            Case CALNERELError.AUDIO_CHANNELS_NOT_SUPPORTED_6
                sError = "This format does not support more than 6 Audio Channels."
            Case CALNERELError.AUDIO_CHANNELS_NOT_SUPPORTED_8_SRT
                sError = "SRT does not support more than 8 Audio Channels."
            Case CALNERELError.AUDIO_CHANNELS_NOT_SUPPORTED_TOO_MANY
                ' Audio channel limits differ by case: 2 for some recording formats, 6 for one
                ' format group, 8 for one streaming protocol, and 16 per input overall. Each
                ' number lives only in its own string.
                sError = "calneRel supports a maximum of 16 Audio Channels per input."
            Case CALNERELError.WINDOWS_ACCESS_DENIED
                sError = "Windows has blocked access to this device. Check your Windows Privacy Settings to ensure Camera and Microphone access is enabled."
            Case CALNERELError.SELECT_INPUT
                sError = "Please select an Input."
            Case CALNERELError.SELECT_COPY_SOURCE
                sError = "Please select one or more items to copy."
            Case CALNERELError.MIX_MAXIMUM_REACHED
                ' The Integer 3 is joined into the text, giving "A maximum of 3 Mix inputs can be
                ' added at the same time." Changing the limit shown to users means changing this
                ' literal.
                sError = "A maximum of " & 3 & " Mix inputs can be added at the same time."
            Case Else
                ' Returns the enum's ToString: the member name when the value has one, otherwise
                ' the number. A code without its own Case therefore still yields non-empty text.
                sError = e.ToString
        End Select
        ' When AppState.ErrorTexts exists, its GetErrorMessage receives both the code and the built-in
        ' text, and whatever it returns becomes the final message. When Timer is Nothing, the
        ' built-in text is returned as is. The check runs on every call, so the same code can give
        ' different text before and after Timer is set.
        If AppState.ErrorTexts IsNot Nothing Then
            Return AppState.ErrorTexts.GetErrorMessage(e, sError)
        Else
            Return sError
        End If
    End Function

End Class

''' <summary>
''' Sends a one-way start request to the local pipe. The class holds no instance state, only the
''' pipe name constant and the kernel32 declaration.
''' </summary>
Public Class calneRelServiceClient
    ''' <summary>
    ''' Used twice: once inside the full pipe path for the availability check, and once as the pipe
    ''' name for NamedPipeClientStream. Both therefore refer to the same local pipe, and changing
    ''' this constant changes both.
    ''' </summary>
    Public Const SERVICE_NAME As String = "VMIXSERVICE"

    ''' <summary>
    ''' Declare Auto lets the runtime choose the Unicode or ANSI form of the kernel32 export. The
    ''' Boolean result is True when an instance of the named pipe is free to connect to.
    ''' </summary>
    Private Declare Auto Function WaitNamedPipe Lib "kernel32.dll" Alias "WaitNamedPipe" (ByVal a As String, ByVal p1 As UInt32) As Boolean

    ''' <summary>
    ''' The steps must run in this order: availability check, connect, write one line, close.
    ''' Nothing is read back, so the method returns once the line is written and the streams are
    ''' closed. There is no confirmation that the other end acted on the request.
    ''' </summary>
    Public Shared Sub Startup()
        ' The dot in the path means this machine. A False result, which includes the case where no
        ' pipe with this name exists at all, leads to calneRelServiceException without any attempt
        ' to connect.
        If WaitNamedPipe("\\.\pipe\" & SERVICE_NAME, 0) Then
            ' The Out direction matches the one-way write below. The server name "." is the local
            ' machine, the same one the path above checked.
            Using pipeClient = New NamedPipeClientStream(".", SERVICE_NAME, PipeDirection.Out, PipeOptions.None)
                ' A True from WaitNamedPipe only means an instance was free at that moment, and
                ' another client can take it first. Connect can therefore still fail, throwing
                ' TimeoutException after 1000 milliseconds. That exception, like any IOException
                ' from the write below, reaches the caller unwrapped. It is not turned into
                ' calneRelServiceException.
                pipeClient.Connect(1000)
                ' Disposing the writer flushes its buffered text to the pipe and also closes the
                ' pipe stream. The line is only certain to be sent once this inner Using ends, and
                ' the outer Using then disposes a stream that is already closed.
                Using sw As StreamWriter = New StreamWriter(pipeClient)
                    ' WriteLine adds a line terminator after the word, so a reader on the other
                    ' end that reads by line gets exactly "Startup".
                    sw.WriteLine("Startup")
                End Using
            End Using
        Else
            ' The message is fixed and there is no inner exception, because the availability check
            ' returned only a Boolean with no error detail.
            Throw New calneRelServiceException("calneRel Service Not Ready")
        End If
    End Sub
End Class

''' <summary>
''' Thrown by calneRelServiceClient.Startup when the pipe is not available. It carries a message and
''' no inner exception.
''' </summary>
Public Class calneRelServiceException
    Inherits Exception

    ''' <summary>
    ''' szMessage becomes Message unchanged. InnerException stays Nothing, and the class adds no
    ''' other data.
    ''' </summary>
    Public Sub New(ByVal szMessage As String)
        MyBase.New(szMessage)
    End Sub

End Class

End Namespace
