' Declares every shortcut function as a member of one Integer enumeration, each with a fixed code
' and one attribute. The attribute's type sorts the member into a shape: InputFunction,
' NoInputFunction, ValueFunction, InputValueFunction, NumberValueFunction,
' InputNumberValueFunction, InputDurationFunction, or one of the Replay attributes, which take no
' category. Its arguments give a ShortcutFunctionCategory, a parameter label, help text and, for
' the numeric shapes, two bounds. Codes come in numeric bands per feature, with gaps between them.
' Declaration order does not always follow numeric order. Every attribute argument must be a
' constant expression, so multi-line help text is built with & and vbCrLf.
Imports System.Xml.Serialization
Imports System.ComponentModel

Namespace calneRel
    ''' <summary>
    ''' No underlying type is given, so it is Integer, and the largest code, 999620, fits easily. No
    ''' member has value 0, so a ShortcutFunction left at its default holds 0, which names no
    ''' member: ToString returns "0" and Enum.IsDefined returns False. No two members share a value,
    ''' so Enum.GetName maps each code to exactly one name. Every value is explicit, so moving lines
    ''' changes no code. Editing a number changes the integer that casts and numeric storage see.
    ''' Renaming a member changes the text that ToString and XmlSerializer write for it.
    ''' </summary>
    Public Enum ShortcutFunction
        ''' <summary>
        ''' The first band, 1 to 26, holds the oldest plain codes. InputFunction's arguments are
        ''' positional: the category, then optional help text, then an optional flag. This bare form
        ''' shows that the help text may be omitted.
        ''' </summary>
        <InputFunction(ShortcutFunctionCategory.Input)> PlayPause = 1
        <InputFunction(ShortcutFunctionCategory.Input, "Restart selected Input")> Restart = 2
        ''' <summary>
        ''' Categories do not follow numeric bands. Code 3 is filed under Audio in the middle of a
        ''' run of Input members, and 6 is filed under Transition.
        ''' </summary>
        <InputFunction(ShortcutFunctionCategory.Audio, "Toggle Audio Mute On/Off")> Audio = 3
        <InputFunction(ShortcutFunctionCategory.Input, "Move to Next Picture for Photo and PowerPoint Inputs")> NextPicture = 4
        <InputFunction(ShortcutFunctionCategory.Input, "Move to Previous Picture for Photo and PowerPoint Inputs")> PreviousPicture = 5
        ''' <summary>
        ''' This is the first NoInputFunction. That shape takes a category and optional help text,
        ''' and no third argument appears anywhere in this file.
        ''' </summary>
        <NoInputFunction(ShortcutFunctionCategory.Transition, "Toggle FTB On/Off")> FadeToBlack = 6

        ''' <summary>
        ''' These are explicit On and Off codes for the toggle at 3. The same toggle, On, Off triple
        ''' recurs through the file, though the order of the three codes changes from band to band.
        ''' </summary>
        <InputFunction(ShortcutFunctionCategory.Audio)> AudioOn = 7
        <InputFunction(ShortcutFunctionCategory.Audio)> AudioOff = 8
        ''' <summary>
        ''' FullscreenOn and FullscreenOff at 9 and 10 are separate from the Fullscreen toggle,
        ''' which sits at 999001 near the end of the enum.
        ''' </summary>
        <NoInputFunction(ShortcutFunctionCategory.Output)> FullscreenOn = 9
        <NoInputFunction(ShortcutFunctionCategory.Output)> FullscreenOff = 10
        <NoInputFunction(ShortcutFunctionCategory.Output)> StartRecording = 11
        <NoInputFunction(ShortcutFunctionCategory.Output)> StopRecording = 12
        <NoInputFunction(ShortcutFunctionCategory.Output)> StartExternal = 13
        <NoInputFunction(ShortcutFunctionCategory.Output)> StopExternal = 14
        ''' <summary>
        ''' InputValueFunction takes a category, a parameter label and help text. The help text is
        ''' two lines joined with the constant vbCrLf, which is allowed inside an attribute argument
        ''' because the whole expression is still constant.
        ''' </summary>
        <InputValueFunction(ShortcutFunctionCategory.Title, "Text", "Change Text in Title according to Value parameter." & vbCrLf & "SelectedIndex or SelectedName can be used to select Text Field")> SetText = 15
        ''' <summary>
        ''' NumberValueFunction adds two numeric bounds and a Boolean between the label and the help
        ''' text. Here 0 and 255 bracket the range the help string describes, with 255 as the top
        ''' end that cuts to Preview.
        ''' </summary>
        <NumberValueFunction(ShortcutFunctionCategory.Transition, "Fader", 0, 255, True, "Set Master Fader T-Bar, 255 will cut to Preview")> SetFader = 16
        ''' <summary>
        ''' InputDurationFunction takes only a category and help text. The help string states that
        ''' the duration is measured in milliseconds.
        ''' </summary>
        <InputDurationFunction(ShortcutFunctionCategory.Input, "Save video clip from Video Delay according to Duration in milliseconds")> SaveVideoDelay = 17

        ''' <summary>
        ''' The label "Type|Filename" describes a pipe-separated value. The help string lists nine
        ''' type keywords, each followed by a pipe and a path or colour. For example,
        ''' "Image|c:\path\to\image.jpg" splits into the type Image and the path after the pipe. The
        ''' string spans several source lines through implicit continuation after each &amp;.
        ''' </summary>
        <ValueFunction(ShortcutFunctionCategory.Input, "Type|Filename", "Create a new Input based on information provided in Value." & vbCrLf &
        "Video|c:\path\to\video.avi" & vbCrLf &
        "Image|c:\path\to\image.jpg" & vbCrLf &
        "Photos|c:\path\to\folder" & vbCrLf &
        "Title|c:\path\to\title.gtzip" & vbCrLf &
        "VideoList|c:\path\to\playlist.m3u" & vbCrLf &
        "Colour|HTMLColor" & vbCrLf &
        "AudioFile|c:\path\to\audio.wav" & vbCrLf &
        "Flash|c:\path\to\flash.swf" & vbCrLf &
        "PowerPoint|c:\path\to\powerpoint.pptx")> AddInput = 18

        <InputFunction(ShortcutFunctionCategory.Input)> RemoveInput = 19
        <InputValueFunction(ShortcutFunctionCategory.Input, "Milliseconds", "Set Position of selected Input according to Value in Milliseconds")> SetPosition = 20

        ''' <summary>
        ''' LoopOn and LoopOff use 21 and 22, and Play and Pause below use 23 and 24. These are
        ''' explicit states beside the PlayPause toggle at 1.
        ''' </summary>
        <InputFunction(ShortcutFunctionCategory.Input)> LoopOn = 21
        <InputFunction(ShortcutFunctionCategory.Input)> LoopOff = 22

        <InputFunction(ShortcutFunctionCategory.Input)> Play = 23
        <InputFunction(ShortcutFunctionCategory.Input)> Pause = 24

        ''' <summary>
        ''' Codes 25 and 26 close the first band. Codes 27 to 29 are unused, and countdown codes
        ''' start at 30.
        ''' </summary>
        <InputFunction(ShortcutFunctionCategory.Input)> ResetInput = 25
        <InputFunction(ShortcutFunctionCategory.Input)> LivePlayPause = 26

        ''' <summary>
        ''' Countdown codes run from 30 to 36. SetCountdown and ChangeCountdown take hh:mm:ss text
        ''' such as "00:05:00". AdjustCountdown takes a signed number of seconds, so per its help
        ''' text a value of -30 subtracts half a minute.
        ''' </summary>
        <InputValueFunction(ShortcutFunctionCategory.Title, "Duration 00:00:00", "Set countdown duration according to Value as hh:mm:ss (00:00:00)")> SetCountdown = 30
        <InputFunction(ShortcutFunctionCategory.Title)> StartCountdown = 31
        ''' <summary>
        ''' Code 32 either resumes or restarts a finished countdown, while SuspendCountdown at 36
        ''' only pauses, per the help strings.
        ''' </summary>
        <InputFunction(ShortcutFunctionCategory.Title, "Pause or Resume Countdown or if complete, Start from beginning.")> PauseCountdown = 32
        <InputFunction(ShortcutFunctionCategory.Title, "Stop and Reset Countdown")> StopCountdown = 33
        <InputValueFunction(ShortcutFunctionCategory.Title, "Seconds", "Seconds to add or subtract from current Countdown time")> AdjustCountdown = 34
        <InputValueFunction(ShortcutFunctionCategory.Title, "Time 00:00:00", "Change countdown time according to Value as hh:mm:ss (00:00:00)")> ChangeCountdown = 35
        <InputFunction(ShortcutFunctionCategory.Title, "Pause Countdown Only")> SuspendCountdown = 36


        ''' <summary>
        ''' The transition band runs from 50 to 58. TransitionN is 50 plus N and takes no input.
        ''' StingerN is 54 plus N and takes an input. For example, Stinger3 is 57.
        ''' </summary>
        <InputFunction(ShortcutFunctionCategory.Transition)> QuickPlay = 50
        ''' <summary>
        ''' Only Transition1 carries help text. Each attribute is independent, so members 52 to 54
        ''' get none of it.
        ''' </summary>
        <NoInputFunction(ShortcutFunctionCategory.Transition, "Clicks one of the four Transition buttons in the main vMix window.")> Transition1 = 51
        <NoInputFunction(ShortcutFunctionCategory.Transition)> Transition2 = 52
        <NoInputFunction(ShortcutFunctionCategory.Transition)> Transition3 = 53
        <NoInputFunction(ShortcutFunctionCategory.Transition)> Transition4 = 54
        <InputFunction(ShortcutFunctionCategory.Transition)> Stinger1 = 55
        <InputFunction(ShortcutFunctionCategory.Transition)> Stinger2 = 56
        <InputFunction(ShortcutFunctionCategory.Transition)> Stinger3 = 57
        <InputFunction(ShortcutFunctionCategory.Transition)> Stinger4 = 58
        ''' <summary>
        ''' Preview navigation uses 100 and 200, spaced widely rather than consecutively. The
        ''' single-input preview and output codes sit at 301 and 302.
        ''' </summary>
        <NoInputFunction(ShortcutFunctionCategory.Input, "Send to Preview the next Input")> PreviewInputNext = 100
        <NoInputFunction(ShortcutFunctionCategory.Input, "Send to Preview the previous Input")> PreviewInputPrevious = 200
        ''' <summary>
        ''' These are the only two InputFunction members in the file that pass the third, Boolean
        ''' argument. Every other InputFunction leaves it at its default.
        ''' </summary>
        <InputFunction(ShortcutFunctionCategory.Input, "Send to Preview the selected Input", True)> PreviewInput = 301
        <InputFunction(ShortcutFunctionCategory.Input, "Send to Output the selected Input", True)> ActiveInput = 302
        <InputFunction(ShortcutFunctionCategory.Transition, "Cuts the input directly to Output without changing Preview")> CutDirect = 310

        ''' <summary>
        ''' Overlay N uses a base of (N+3)*100. The base is the toggle, +1 is Off, +2 is In, +3 is
        ''' Out and +4 is Zoom. For example, OverlayInput3Out is 600 + 3 = 603. The toggle and In
        ''' take an input. Off, Out and Zoom use NoInputFunction.
        ''' </summary>
        <InputFunction(ShortcutFunctionCategory.Overlay, "Toggle Overlay1 On/Off with selected Input using configured Transition")> OverlayInput1 = 400
        <NoInputFunction(ShortcutFunctionCategory.Overlay, "Immediately switch Overlay1 Off (Cut)")> OverlayInput1Off = 401
        <InputFunction(ShortcutFunctionCategory.Overlay, "Transition Out to Overlay1 with selected Input")> OverlayInput1In = 402
        <NoInputFunction(ShortcutFunctionCategory.Overlay, "Transition Out Overlay1")> OverlayInput1Out = 403
        <NoInputFunction(ShortcutFunctionCategory.Overlay, "Zooms PIP Overlay to fill Fullscreen and vice versa")> OverlayInput1Zoom = 404
        ''' <summary>
        ''' Overlay 2 repeats the overlay 1 pattern at 500 to 504. Only the overlay 1 members carry
        ''' help strings.
        ''' </summary>
        <InputFunction(ShortcutFunctionCategory.Overlay)> OverlayInput2 = 500
        <NoInputFunction(ShortcutFunctionCategory.Overlay)> OverlayInput2Off = 501
        <InputFunction(ShortcutFunctionCategory.Overlay)> OverlayInput2In = 502
        <NoInputFunction(ShortcutFunctionCategory.Overlay)> OverlayInput2Out = 503
        <NoInputFunction(ShortcutFunctionCategory.Overlay)> OverlayInput2Zoom = 504
        <InputFunction(ShortcutFunctionCategory.Overlay)> OverlayInput3 = 600
        <NoInputFunction(ShortcutFunctionCategory.Overlay)> OverlayInput3Off = 601
        <InputFunction(ShortcutFunctionCategory.Overlay)> OverlayInput3In = 602
        <NoInputFunction(ShortcutFunctionCategory.Overlay)> OverlayInput3Out = 603
        <NoInputFunction(ShortcutFunctionCategory.Overlay)> OverlayInput3Zoom = 604
        <InputFunction(ShortcutFunctionCategory.Overlay)> OverlayInput4 = 700
        <NoInputFunction(ShortcutFunctionCategory.Overlay)> OverlayInput4Off = 701
        <InputFunction(ShortcutFunctionCategory.Overlay)> OverlayInput4In = 702
        <NoInputFunction(ShortcutFunctionCategory.Overlay)> OverlayInput4Out = 703
        <NoInputFunction(ShortcutFunctionCategory.Overlay)> OverlayInput4Zoom = 704

        ''' <summary>
        ''' Preview overlay codes follow 741 + 10*N, so overlay 3 is 771. They sit between overlay
        ''' 4's 700 to 704 and the all-off code 800, so they cannot collide with either.
        ''' </summary>
        <InputFunction(ShortcutFunctionCategory.Overlay, "Preview Overlay1 using the selected Input")> PreviewOverlayInput1 = 751
        <InputFunction(ShortcutFunctionCategory.Overlay)> PreviewOverlayInput2 = 761
        <InputFunction(ShortcutFunctionCategory.Overlay)> PreviewOverlayInput3 = 771
        <InputFunction(ShortcutFunctionCategory.Overlay)> PreviewOverlayInput4 = 781
        <NoInputFunction(ShortcutFunctionCategory.Overlay, "Immediately switch all Overlays Off")> OverlayInputAllOff = 800

        ''' <summary>
        ''' The playlist band runs from 1000 to 1004, and none of these take an input.
        ''' SelectPlayList takes a value that, per its help string, is matched against a playlist
        ''' name.
        ''' </summary>
        <NoInputFunction(ShortcutFunctionCategory.PlayList, "Move to Next Item in a running PlayList")> NextPlayListEntry = 1000
        <NoInputFunction(ShortcutFunctionCategory.PlayList, "Move to Previous Item in a running PlayList")> PreviousPlayListEntry = 1001
        <NoInputFunction(ShortcutFunctionCategory.PlayList)> StartPlayList = 1002
        <NoInputFunction(ShortcutFunctionCategory.PlayList)> StopPlayList = 1003
        <ValueFunction(ShortcutFunctionCategory.PlayList, "PlayList", "Open PlayList with Name matching Value")> SelectPlayList = 1004

        ''' <summary>
        ''' List navigation uses 1500 to 1502. Per its help string, SelectIndex counts list items
        ''' from 1 and also selects presets for a Virtual Set.
        ''' </summary>
        <InputFunction(ShortcutFunctionCategory.Input, "Move to next item in List")> NextItem = 1500
        <InputFunction(ShortcutFunctionCategory.Input, "Move to previous item in List")> PreviousItem = 1501
        <InputValueFunction(ShortcutFunctionCategory.Input, "Index", "Photos,List: Selects item in List according to Value starting from number 1" & vbCrLf & "Virtual Set: Zooms to selected preset using the current speed settings")> SelectIndex = 1502

        ''' <summary>
        ''' Input flags come in pairs from 2000 to 2013: the even code is On and the odd code is
        ''' Off. For example, MirrorOn is 2004 and MirrorOff is 2005. The two Audio-category flags
        ''' at 2006 and 2007 share the band. The toggle at 2020 stands apart from the pairs.
        ''' </summary>
        <InputFunction(ShortcutFunctionCategory.Input)> DeinterlaceOn = 2000
        <InputFunction(ShortcutFunctionCategory.Input)> DeinterlaceOff = 2001
        <InputFunction(ShortcutFunctionCategory.Input)> SharpenOn = 2002
        <InputFunction(ShortcutFunctionCategory.Input)> SharpenOff = 2003
        <InputFunction(ShortcutFunctionCategory.Input)> MirrorOn = 2004
        <InputFunction(ShortcutFunctionCategory.Input)> MirrorOff = 2005
        <InputFunction(ShortcutFunctionCategory.Audio)> AudioAutoOn = 2006
        <InputFunction(ShortcutFunctionCategory.Audio)> AudioAutoOff = 2007
        <InputFunction(ShortcutFunctionCategory.Input)> AutoPlayOn = 2008
        <InputFunction(ShortcutFunctionCategory.Input)> AutoPlayOff = 2009
        <InputFunction(ShortcutFunctionCategory.Input)> AutoPauseOn = 2010
        <InputFunction(ShortcutFunctionCategory.Input)> AutoPauseOff = 2011
        <InputFunction(ShortcutFunctionCategory.Input)> AutoRestartOn = 2012
        <InputFunction(ShortcutFunctionCategory.Input)> AutoRestartOff = 2013
        <InputFunction(ShortcutFunctionCategory.Audio)> AudioAuto = 2020

        ''' <summary>
        ''' Picture settings at 3000 to 3002 take text values in three different units: seconds, an
        ''' effect name and milliseconds. Their labels name the units.
        ''' </summary>
        <InputValueFunction(ShortcutFunctionCategory.Input, "Seconds", "Set transition time between Photos and PowerPoint slides in Seconds")> SetPictureTransition = 3000
        <InputValueFunction(ShortcutFunctionCategory.Input, "Transition", "Set transition effect for Photos and PowerPoint Inputs (Fade, Zoom, etc)")> SetPictureEffect = 3001
        <InputValueFunction(ShortcutFunctionCategory.Input, "Duration MS", "Set duration of transition effect in Milliseconds")> SetPictureEffectDuration = 3002

        ''' <summary>
        ''' InputNumberValueFunction uses the same argument order as NumberValueFunction but applies
        ''' to a selected input. Per the help string, the bound 0 is fully transparent and 255 is
        ''' fully opaque.
        ''' </summary>
        <InputNumberValueFunction(ShortcutFunctionCategory.Input, "Alpha", 0, 255, True, "Set Input transparency according to Value. 0 is transparent, 255 is opaque")> SetAlpha = 4000

        ''' <summary>
        ''' The audio band starts at 5000. Here the Boolean follows the bounds with no help text,
        ''' which shows that help text is the trailing optional argument.
        ''' </summary>
        <InputNumberValueFunction(ShortcutFunctionCategory.Audio, "Volume", 0, 100, True)> SetVolume = 5000
        ''' <summary>
        ''' This member uses InputValueFunction rather than a numeric shape because its value has
        ''' two comma-separated parts. Per the label and help string, "50,2000" would mean volume 50
        ''' reached over 2000 milliseconds.
        ''' </summary>
        <InputValueFunction(ShortcutFunctionCategory.Audio, "Volume 0-100,Milliseconds", "Set volume gradually over x milliseconds.")> SetVolumeFade = 5001
        <InputNumberValueFunction(ShortcutFunctionCategory.Audio, "Volume", 0, 100, True, "When using SeparateMono on an Audio Input, this can be used to set channel volumes independently.")> SetVolumeChannel1 = 5002
        <InputNumberValueFunction(ShortcutFunctionCategory.Audio, "Volume", 0, 100, True, "When using SeparateMono on an Audio Input, this can be used to set channel volumes independently.")> SetVolumeChannel2 = 5003
        <InputNumberValueFunction(ShortcutFunctionCategory.Audio, "Channel,Volume", 0, 100, True, "Set Volume of an Input's sub channel (1 to 16)")> SetVolumeChannelMixer = 5004

        ''' <summary>
        ''' Code 5005 is unused. Balance spans -1 to 1 and gain spans 0 to 24 dB, the same bounds
        ''' used for both gain channels below.
        ''' </summary>
        <InputNumberValueFunction(ShortcutFunctionCategory.Audio, "Balance", -1, 1, False)> SetBalance = 5006
        <InputNumberValueFunction(ShortcutFunctionCategory.Audio, "Gain dB", 0, 24, True)> SetGain = 5007
        <InputNumberValueFunction(ShortcutFunctionCategory.Audio, "Gain dB", 0, 24, True)> SetGainChannel1 = 5008
        <InputNumberValueFunction(ShortcutFunctionCategory.Audio, "Gain dB", 0, 24, True)> SetGainChannel2 = 5009

        ''' <summary>
        ''' Master and bus volumes use NumberValueFunction, so no input is attached. The codes are
        ''' master 5010, headphones 5012, A 5014, B 5016, and C to E at 5017 to 5019.
        ''' </summary>
        <NumberValueFunction(ShortcutFunctionCategory.Audio, "Volume", 0, 100, True)> SetMasterVolume = 5010
        <NumberValueFunction(ShortcutFunctionCategory.Audio, "Volume", 0, 100, True)> SetHeadphonesVolume = 5012
        <NumberValueFunction(ShortcutFunctionCategory.Audio, "Volume", 0, 100, True)> SetBusAVolume = 5014
        <NumberValueFunction(ShortcutFunctionCategory.Audio, "Volume", 0, 100, True)> SetBusBVolume = 5016
        <NumberValueFunction(ShortcutFunctionCategory.Audio, "Volume", 0, 100, True)> SetBusCVolume = 5017
        <NumberValueFunction(ShortcutFunctionCategory.Audio, "Volume", 0, 100, True)> SetBusDVolume = 5018
        <NumberValueFunction(ShortcutFunctionCategory.Audio, "Volume", 0, 100, True)> SetBusEVolume = 5019

        ''' <summary>
        ''' F and G are declared after E but take 5013 and 5015, the odd gaps between 5012, 5014 and
        ''' 5016. Code 5011 remains unused.
        ''' </summary>
        <NumberValueFunction(ShortcutFunctionCategory.Audio, "Volume", 0, 100, True)> SetBusFVolume = 5013
        <NumberValueFunction(ShortcutFunctionCategory.Audio, "Volume", 0, 100, True)> SetBusGVolume = 5015

        ''' <summary>
        ''' For master, A and B, the base code is On, +1 is Off and +2 is the toggle. The bases are
        ''' 5020, 5030 and 5040. This ordering differs from the overlay bands, where the base code
        ''' is the toggle.
        ''' </summary>
        <NoInputFunction(ShortcutFunctionCategory.Audio)> MasterAudioOn = 5020
        <NoInputFunction(ShortcutFunctionCategory.Audio)> MasterAudioOff = 5021
        <NoInputFunction(ShortcutFunctionCategory.Audio)> MasterAudio = 5022
        <NoInputFunction(ShortcutFunctionCategory.Audio)> BusAAudioOn = 5030
        <NoInputFunction(ShortcutFunctionCategory.Audio)> BusAAudioOff = 5031
        <NoInputFunction(ShortcutFunctionCategory.Audio)> BusAAudio = 5032
        <NoInputFunction(ShortcutFunctionCategory.Audio)> BusBAudioOn = 5040
        <NoInputFunction(ShortcutFunctionCategory.Audio)> BusBAudioOff = 5041
        <NoInputFunction(ShortcutFunctionCategory.Audio)> BusBAudio = 5042
        ''' <summary>
        ''' The BusX members take a bus letter as their value, chosen from the eight listed in the
        ''' help string. They use the same +0 On, +1 Off, +2 toggle layout at bases 5050, 5060 and
        ''' 5070. For example, BusXSoloOff with value "C" is 5071.
        ''' </summary>
        <ValueFunction(ShortcutFunctionCategory.Audio, "Bus", "M,A,B,C,D,E,F,G")> BusXAudioOn = 5050
        <ValueFunction(ShortcutFunctionCategory.Audio, "Bus", "M,A,B,C,D,E,F,G")> BusXAudioOff = 5051
        <ValueFunction(ShortcutFunctionCategory.Audio, "Bus", "M,A,B,C,D,E,F,G")> BusXAudio = 5052
        <ValueFunction(ShortcutFunctionCategory.Audio, "Bus", "M,A,B,C,D,E,F,G")> BusXSendToMasterOn = 5060
        <ValueFunction(ShortcutFunctionCategory.Audio, "Bus", "M,A,B,C,D,E,F,G")> BusXSendToMasterOff = 5061
        <ValueFunction(ShortcutFunctionCategory.Audio, "Bus", "M,A,B,C,D,E,F,G")> BusXSendToMaster = 5062
        <ValueFunction(ShortcutFunctionCategory.Audio, "Bus", "M,A,B,C,D,E,F,G")> BusXSoloOn = 5070
        <ValueFunction(ShortcutFunctionCategory.Audio, "Bus", "M,A,B,C,D,E,F,G")> BusXSoloOff = 5071
        <ValueFunction(ShortcutFunctionCategory.Audio, "Bus", "M,A,B,C,D,E,F,G")> BusXSolo = 5072

        ''' <summary>
        ''' Solo spaces its codes by 10: the toggle is 5100, On is 5110 and Off is 5120.
        ''' </summary>
        <InputFunction(ShortcutFunctionCategory.Audio)> Solo = 5100
        <InputFunction(ShortcutFunctionCategory.Audio)> SoloOn = 5110
        <InputFunction(ShortcutFunctionCategory.Audio)> SoloOff = 5120

        ''' <summary>
        ''' AudioBus pairs an input with a bus letter from the same eight-letter list. It spaces its
        ''' codes by 10 like Solo: toggle 5190, On 5200, Off 5210.
        ''' </summary>
        <InputValueFunction(ShortcutFunctionCategory.Audio, "Bus", "M,A,B,C,D,E,F,G")> AudioBus = 5190
        <InputValueFunction(ShortcutFunctionCategory.Audio, "Bus", "M,A,B,C,D,E,F,G")> AudioBusOn = 5200
        <InputValueFunction(ShortcutFunctionCategory.Audio, "Bus", "M,A,B,C,D,E,F,G")> AudioBusOff = 5210
        <NoInputFunction(ShortcutFunctionCategory.Audio)> AudioMixerShowHide = 5500
        ''' <summary>
        ''' Input plugin numbers start at 1, per the help strings. The codes step by 10: show 5600,
        ''' On 5610, Off 5620, toggle 5630. The channel matrix preset at 5635 takes a preset name
        ''' instead of a number.
        ''' </summary>
        <InputValueFunction(ShortcutFunctionCategory.Audio, "Plugin Number", "Show Audio Plugin Editor, starting from 1")> AudioPluginShow = 5600
        <InputValueFunction(ShortcutFunctionCategory.Audio, "Plugin Number", "Turn on Audio Plugin, starting from 1")> AudioPluginOn = 5610
        <InputValueFunction(ShortcutFunctionCategory.Audio, "Plugin Number", "Turn off Audio Plugin, starting from 1")> AudioPluginOff = 5620
        <InputValueFunction(ShortcutFunctionCategory.Audio, "Plugin Number", "Toggle on/off Audio Plugin, starting from 1")> AudioPluginOnOff = 5630
        <InputValueFunction(ShortcutFunctionCategory.Audio, "Preset Name", "Apply preset to channel matrix")> AudioChannelMatrixApplyPreset = 5635

        ''' <summary>
        ''' Master, A, B and X plugin codes step by 2 from bases 5640, 5650, 5660 and 5670: show,
        ''' then On at +2, Off at +4 and toggle at +6. For example, BusBAudioPluginOff is 5660 + 4 =
        ''' 5664. These use ValueFunction, so no input is attached.
        ''' </summary>
        <ValueFunction(ShortcutFunctionCategory.Audio, "Plugin Number", "Show Audio Plugin Editor, starting from 1")> MasterAudioPluginShow = 5640
        <ValueFunction(ShortcutFunctionCategory.Audio, "Plugin Number", "Turn on Audio Plugin, starting from 1")> MasterAudioPluginOn = 5642
        <ValueFunction(ShortcutFunctionCategory.Audio, "Plugin Number", "Turn off Audio Plugin, starting from 1")> MasterAudioPluginOff = 5644
        <ValueFunction(ShortcutFunctionCategory.Audio, "Plugin Number", "Toggle on/off Audio Plugin, starting from 1")> MasterAudioPluginOnOff = 5646
        <ValueFunction(ShortcutFunctionCategory.Audio, "Plugin Number", "Show Audio Plugin Editor, starting from 1")> BusAAudioPluginShow = 5650
        <ValueFunction(ShortcutFunctionCategory.Audio, "Plugin Number", "Turn on Audio Plugin, starting from 1")> BusAAudioPluginOn = 5652
        <ValueFunction(ShortcutFunctionCategory.Audio, "Plugin Number", "Turn off Audio Plugin, starting from 1")> BusAAudioPluginOff = 5654
        <ValueFunction(ShortcutFunctionCategory.Audio, "Plugin Number", "Toggle on/off Audio Plugin, starting from 1")> BusAAudioPluginOnOff = 5656
        <ValueFunction(ShortcutFunctionCategory.Audio, "Plugin Number", "Show Audio Plugin Editor, starting from 1")> BusBAudioPluginShow = 5660
        <ValueFunction(ShortcutFunctionCategory.Audio, "Plugin Number", "Turn on Audio Plugin, starting from 1")> BusBAudioPluginOn = 5662
        <ValueFunction(ShortcutFunctionCategory.Audio, "Plugin Number", "Turn off Audio Plugin, starting from 1")> BusBAudioPluginOff = 5664
        <ValueFunction(ShortcutFunctionCategory.Audio, "Plugin Number", "Toggle on/off Audio Plugin, starting from 1")> BusBAudioPluginOnOff = 5666

        ''' <summary>
        ''' The BusX plugin value has two comma-separated parts, a bus letter and then a plugin
        ''' number counted from 1.
        ''' </summary>
        <ValueFunction(ShortcutFunctionCategory.Audio, "Bus,PluginNumber", "Show Audio Plugin Editor, starting from 1")> BusXAudioPluginShow = 5670
        <ValueFunction(ShortcutFunctionCategory.Audio, "Bus,PluginNumber", "Turn on Audio Plugin, starting from 1")> BusXAudioPluginOn = 5672
        <ValueFunction(ShortcutFunctionCategory.Audio, "Bus,PluginNumber", "Turn off Audio Plugin, starting from 1")> BusXAudioPluginOff = 5674
        <ValueFunction(ShortcutFunctionCategory.Audio, "Bus,PluginNumber", "Toggle on/off Audio Plugin, starting from 1")> BusXAudioPluginOnOff = 5676

        ''' <summary>
        ''' The title band uses 6000 for images and 6100 for text, each with set, toggle +10, On +15
        ''' and Off +20. Per the help string, an empty filename clears the image. SelectedIndex or
        ''' SelectedValue picks which element is affected.
        ''' </summary>
        <InputValueFunction(ShortcutFunctionCategory.Title, "Filename", "Change Image in Title according to Filename or empty to clear." & vbCrLf & "SelectedIndex or SelectedValue can be used to select image.")> SetImage = 6000
        <InputFunction(ShortcutFunctionCategory.Title, "Toggle Image Visibility in Title" & vbCrLf & "SelectedIndex or SelectedValue can be used to select image.")> SetImageVisible = 6010
        <InputFunction(ShortcutFunctionCategory.Title, "Show Image in Title" & vbCrLf & "SelectedIndex or SelectedValue can be used to select image.")> SetImageVisibleOn = 6015
        <InputFunction(ShortcutFunctionCategory.Title, "Hide Image in Title" & vbCrLf & "SelectedIndex or SelectedValue can be used to select image.")> SetImageVisibleOff = 6020
        ''' <summary>
        ''' Per the help string, the colour value is HTML hex notation.
        ''' </summary>
        <InputValueFunction(ShortcutFunctionCategory.Title, "Colour", "Change Colour of Text in Title in HTML format (#xxxxxx)")> SetTextColour = 6100
        <InputFunction(ShortcutFunctionCategory.Title, "Toggle Text Visibility in Title" & vbCrLf & "SelectedIndex or SelectedValue can be used to select text field.")> SetTextVisible = 6110
        <InputFunction(ShortcutFunctionCategory.Title, "Show Text in Title" & vbCrLf & "SelectedIndex or SelectedValue can be used to select text field.")> SetTextVisibleOn = 6115
        <InputFunction(ShortcutFunctionCategory.Title, "Hide Text in Title" & vbCrLf & "SelectedIndex or SelectedValue can be used to select text field.")> SetTextVisibleOff = 6120
        ''' <summary>
        ''' Ticker speed runs from 0 to 1000. It passes False where the volume members pass True.
        ''' </summary>
        <InputNumberValueFunction(ShortcutFunctionCategory.Title, "Speed", 0, 1000, False, "Change Ticker Speed." & vbCrLf & "SelectedIndex or SelectedValue can be used to select ticker field.")> SetTickerSpeed = 6150

        ''' <summary>
        ''' The bounds 0.1 and 4 are Double literals, so the bound parameters accept fractions. Per
        ''' the help string, 0.5 means 50% and 2 means 200%.
        ''' </summary>
        <InputNumberValueFunction(ShortcutFunctionCategory.Input, "Speed", 0.1, 4, False, "Set Playback speed/rate for Videos and Video Delays" & vbCrLf & "0.5=50%,1=100%,2=200% etc")> SetRate = 6500
        ''' <summary>
        ''' Slow-motion rate is bounded from 0 to 1. ReplaySetSpeed further down points back to this
        ''' help text.
        ''' </summary>
        <InputNumberValueFunction(ShortcutFunctionCategory.Input, "Speed", 0, 1, False, "Set Slow Motion speed for Instant Replay" & vbCrLf & "0.5=50%,1=100% etc")> SetRateSlowMotion = 6510
        <InputValueFunction(ShortcutFunctionCategory.Input, "Name", "Set the Display Name of the Input")> SetInputName = 6530

        ''' <summary>
        ''' MultiView values are comma pairs. Per the help string, "1,2" sets layer 1 to Input2 for
        ''' SetMultiViewOverlay and moves overlay 1 to 2 for the Move variant. The toggle, On and
        ''' Off codes step by 5, from 6655 to 6665, and are 1-based.
        ''' </summary>
        <InputValueFunction(ShortcutFunctionCategory.Overlay, "Index,Input", "Change Layer in Input MultiView according to Value parameter." & vbCrLf & "Example: 1,2 changes Layer 1 to Input2")> SetMultiViewOverlay = 6600
        <InputValueFunction(ShortcutFunctionCategory.Overlay, "FromIndex,ToIndex", "Move Overlay in Input MultiView according to Value parameter." & vbCrLf & "Example: 1,2 moves Overlay1 to Overlay2")> MoveMultiViewOverlay = 6650
        <InputValueFunction(ShortcutFunctionCategory.Overlay, "Index", "Toggle On/Off MultiView Overlay For Input At Index (starting from 1)")> MultiViewOverlay = 6655
        <InputValueFunction(ShortcutFunctionCategory.Overlay, "Index", "Turn On MultiView Overlay For Input At Index (starting from 1)")> MultiViewOverlayOn = 6660
        <InputValueFunction(ShortcutFunctionCategory.Overlay, "Index", "Turn Off MultiView Overlay For Input At Index (starting from 1)")> MultiViewOverlayOff = 6665

        ''' <summary>
        ''' Layers repeat the MultiView value formats in the Input category. The codes are set 6670,
        ''' move 6675, toggle 6685, On 6690 and Off 6695, with 6680 skipped.
        ''' </summary>
        <InputValueFunction(ShortcutFunctionCategory.Input, "Index,Input", "Change Layer in Input according to Value parameter." & vbCrLf & "Example: 1,2 changes Layer1 to Input2")> SetLayer = 6670
        <InputValueFunction(ShortcutFunctionCategory.Input, "FromIndex,ToIndex", "Move Layer in Input according to Value parameter." & vbCrLf & "Example: 1,2 moves Layer1 to Layer2")> MoveLayer = 6675
        <InputValueFunction(ShortcutFunctionCategory.Input, "Index", "Toggle On/Off Layer For Input At Index (starting from 1)")> LayerOnOff = 6685
        <InputValueFunction(ShortcutFunctionCategory.Input, "Index", "Turn On Layer For Input At Index (starting from 1)")> LayerOn = 6690
        <InputValueFunction(ShortcutFunctionCategory.Input, "Index", "Turn Off Layer For Input At Index (starting from 1)")> LayerOff = 6695

        ''' <summary>
        ''' Each output member takes one of four words: Output, Preview, MultiView or Input. The
        ''' fullscreen and external targets use 6700 to 6702. OutputN for N from 2 to 4 is 6709 + N,
        ''' so SetOutput3 is 6712.
        ''' </summary>
        <InputValueFunction(ShortcutFunctionCategory.Output, "Output, Preview, MultiView, Input", "Change what is displayed on the Fullscreen output." & vbCrLf & "Output,Preview,MultiView,Input")> SetOutputFullscreen = 6700
        <InputValueFunction(ShortcutFunctionCategory.Output, "Output, Preview, MultiView, Input", "Change what is displayed on the Fullscreen2 output." & vbCrLf & "Output,Preview,MultiView,Input")> SetOutputFullscreen2 = 6701
        <InputValueFunction(ShortcutFunctionCategory.Output, "Output, Preview, MultiView, Input", "Change what is displayed on the External2 output." & vbCrLf & "Output,Preview,MultiView,Input")> SetOutputExternal2 = 6702
        <InputValueFunction(ShortcutFunctionCategory.Output, "Output, Preview, MultiView, Input", "Change what is displayed on Output 2." & vbCrLf & "Output,Preview,MultiView,Input")> SetOutput2 = 6711
        <InputValueFunction(ShortcutFunctionCategory.Output, "Output, Preview, MultiView, Input", "Change what is displayed on Output 3." & vbCrLf & "Output,Preview,MultiView,Input")> SetOutput3 = 6712
        <InputValueFunction(ShortcutFunctionCategory.Output, "Output, Preview, MultiView, Input", "Change what is displayed on Output 4." & vbCrLf & "Output,Preview,MultiView,Input")> SetOutput4 = 6713

        ''' <summary>
        ''' The value must be one of the category names listed in the help string.
        ''' </summary>
        <ValueFunction(ShortcutFunctionCategory.Input, "Category", "Change to Category according to Value (All,Red,Green,Orange,Purple,Aqua,Blue,Search)")> SelectCategory = 7000

        ''' <summary>
        ''' Dynamic input N is 7099 + N, and dynamic value N is 7109 + N. Per the help strings, the
        ''' value stored by SetDynamicValue2 is what a shortcut value of Dynamic2 refers to.
        ''' </summary>
        <ValueFunction(ShortcutFunctionCategory.Input, "Input", "Set Dynamic Input from Input Name or Number")> SetDynamicInput1 = 7100
        <ValueFunction(ShortcutFunctionCategory.Input, "Input", "Set Dynamic Input from Input Name or Number")> SetDynamicInput2 = 7101
        <ValueFunction(ShortcutFunctionCategory.Input, "Input", "Set Dynamic Input from Input Name or Number")> SetDynamicInput3 = 7102
        <ValueFunction(ShortcutFunctionCategory.Input, "Input", "Set Dynamic Input from Input Name or Number")> SetDynamicInput4 = 7103

        <ValueFunction(ShortcutFunctionCategory.General, "Value", "Set Dynamic Value to use when specifying Dynamic1 as a shortcut value.")> SetDynamicValue1 = 7110
        <ValueFunction(ShortcutFunctionCategory.General, "Value", "Set Dynamic Value to use when specifying Dynamic2 as a shortcut value.")> SetDynamicValue2 = 7111
        <ValueFunction(ShortcutFunctionCategory.General, "Value", "Set Dynamic Value to use when specifying Dynamic3 as a shortcut value.")> SetDynamicValue3 = 7112
        <ValueFunction(ShortcutFunctionCategory.General, "Value", "Set Dynamic Value to use when specifying Dynamic4 as a shortcut value.")> SetDynamicValue4 = 7113

        ''' <summary>
        ''' Mark codes run from 8000 to 8004, all input-bound, and none take a value.
        ''' </summary>
        <InputFunction(ShortcutFunctionCategory.Input)> MarkIn = 8000
        <InputFunction(ShortcutFunctionCategory.Input)> MarkOut = 8001
        <InputFunction(ShortcutFunctionCategory.Input)> MarkReset = 8002
        <InputFunction(ShortcutFunctionCategory.Input)> MarkResetIn = 8003
        <InputFunction(ShortcutFunctionCategory.Input)> MarkResetOut = 8004

        <ValueFunction(ShortcutFunctionCategory.Output, "Tag Text", "Write current recording duration to log file with optional tag text Value.")> WriteDurationToRecordingLog = 9000

        ''' <summary>
        ''' Preset codes step by 100 from 50000. Open and save take a filename. LastPreset takes
        ''' nothing.
        ''' </summary>
        <ValueFunction(ShortcutFunctionCategory.Preset, "Filename", "Load preset from the specified Filename.")> OpenPreset = 50000
        <ValueFunction(ShortcutFunctionCategory.Preset, "Filename", "Save preset to the specified Filename.")> SavePreset = 50100
        <NoInputFunction(ShortcutFunctionCategory.Preset, "Load the last preset.")> LastPreset = 50200

        ''' <summary>
        ''' Per the help strings, these two are meant as a bracket: pause rendering at 100000 before
        ''' a batch of title updates, then resume at 100001 after it.
        ''' </summary>
        <InputFunction(ShortcutFunctionCategory.Title, "Freeze Title Input while making multiple updates")> PauseRender = 100000
        <InputFunction(ShortcutFunctionCategory.Title, "Resume Title Input rendering after making multiple updates")> ResumeRender = 100001

        ''' <summary>
        ''' Zoom and pan codes step by 10 from 200000. Zoom is bounded from 0 to 5, with 1 meaning
        ''' 100%. Pan is bounded from -2 to 2, with 0 centred and the ends meaning a full shift to
        ''' one side.
        ''' </summary>
        <InputNumberValueFunction(ShortcutFunctionCategory.Input, "Value", 0, 5, False, "Change current Zoom level of Input." & vbCrLf & "1=100%, 0.5=50%, 2=200%")> SetZoom = 200000
        <InputNumberValueFunction(ShortcutFunctionCategory.Input, "Value", -2, 2, False, "Change current PanX value of Input." & vbCrLf & "0=centered, -2=100% to left, 2=100% to right")> SetPanX = 200010
        <InputNumberValueFunction(ShortcutFunctionCategory.Input, "Value", -2, 2, False, "Change current PanY value of Input." & vbCrLf & "0=centered, -2=100% to bottom, 2=100% to top")> SetPanY = 200020


        ''' <summary>
        ''' Colour correction uses a hundreds digit for lift (200100), gamma (200200) and gain
        ''' (200300). The last digit is 0 for RGB, 1 for R, 2 for G and 3 for B, so SetCCGammaG is
        ''' 200202. Lift and gamma span -1 to 1 with the original at 0. Gain spans 0 to 2 with the
        ''' original at 1. In each case the neutral value sits mid-range.
        ''' </summary>
        <InputNumberValueFunction(ShortcutFunctionCategory.Input, "Value", -1, 1, False, "Change Lift RGB level of Input." & vbCrLf & "0=Original")> SetCCLiftRGB = 200100
        <InputNumberValueFunction(ShortcutFunctionCategory.Input, "Value", -1, 1, False, "Change Lift R level of Input." & vbCrLf & "0=Original")> SetCCLiftR = 200101
        <InputNumberValueFunction(ShortcutFunctionCategory.Input, "Value", -1, 1, False, "Change Lift G level of Input." & vbCrLf & "0=Original")> SetCCLiftG = 200102
        <InputNumberValueFunction(ShortcutFunctionCategory.Input, "Value", -1, 1, False, "Change Lift B level of Input." & vbCrLf & "0=Original")> SetCCLiftB = 200103

        <InputNumberValueFunction(ShortcutFunctionCategory.Input, "Value", -1, 1, False, "Change Gamma RGB level of Input." & vbCrLf & "0=Original")> SetCCGammaRGB = 200200
        <InputNumberValueFunction(ShortcutFunctionCategory.Input, "Value", -1, 1, False, "Change Gamma R level of Input." & vbCrLf & "0=Original")> SetCCGammaR = 200201
        <InputNumberValueFunction(ShortcutFunctionCategory.Input, "Value", -1, 1, False, "Change Gamma G level of Input." & vbCrLf & "0=Original")> SetCCGammaG = 200202
        <InputNumberValueFunction(ShortcutFunctionCategory.Input, "Value", -1, 1, False, "Change Gamma B level of Input." & vbCrLf & "0=Original")> SetCCGammaB = 200203

        <InputNumberValueFunction(ShortcutFunctionCategory.Input, "Value", 0, 2, False, "Change Gain RGB level of Input." & vbCrLf & "1=Original")> SetCCGainRGB = 200300
        <InputNumberValueFunction(ShortcutFunctionCategory.Input, "Value", 0, 2, False, "Change Gain R level of Input." & vbCrLf & "1=Original")> SetCCGainR = 200301
        <InputNumberValueFunction(ShortcutFunctionCategory.Input, "Value", 0, 2, False, "Change Gain R level of Input." & vbCrLf & "1=Original")> SetCCGainG = 200302
        <InputNumberValueFunction(ShortcutFunctionCategory.Input, "Value", 0, 2, False, "Change Gain R level of Input." & vbCrLf & "1=Original")> SetCCGainB = 200303

        ''' <summary>
        ''' Saturation is 200400 and hue is 200410. Per the help string, saturation -1 gives
        ''' greyscale.
        ''' </summary>
        <InputNumberValueFunction(ShortcutFunctionCategory.Input, "Value", -1, 1, False, "Change Saturation level of Input." & vbCrLf & "0=Original, -1=Greyscale")> SetCCSaturation = 200400

        <InputNumberValueFunction(ShortcutFunctionCategory.Input, "Value", -1, 1, False, "Change Hue level of Input." & vbCrLf & "0=Original")> SetCCHue = 200410

        ''' <summary>
        ''' Reset and auto correction take only an input, at 200500 and 200600.
        ''' </summary>
        <InputFunction(ShortcutFunctionCategory.Input, "Reset Colour Correction to Default Values.")> ColourCorrectionReset = 200500
        <InputFunction(ShortcutFunctionCategory.Input, "Basic Auto Colour Correction.")> ColourCorrectionAuto = 200600


        ''' <summary>
        ''' The output snapshot is 300000 and the input snapshot is 300020. Per the help strings,
        ''' the value is an optional filename that may contain a brace placeholder for the date.
        ''' Inside this attribute string the braces are only literal text.
        ''' </summary>
        <ValueFunction(ShortcutFunctionCategory.Output, "Value", "Create a snapshot image of the current Output. Optional Value specifies save Filename, otherwise a save file window will appear. Filename can specify date, for example mysnapshot {0:dd MMM yyyy}.jpg")> Snapshot = 300000
        <InputValueFunction(ShortcutFunctionCategory.Output, "Value", "Create a snapshot image of the selected Input. Optional Value specifies save Filename, otherwise a save file window will appear. Filename can specify date, for example mysnapshot {0:dd MMM yyyy}.jpg")> SnapshotInput = 300020

        <InputFunction(ShortcutFunctionCategory.Input, "Create a new Virtual Input from the specified Input.")> CreateVirtualInput = 320000

        ''' <summary>
        ''' Streaming values are an optional 0-based stream number, and a blank value controls every
        ''' stream. The URL, key, username and password setters at 400110 to 400117 take the stream
        ''' number first, followed by a comma, as in the help string's "0,mystreamkey".
        ''' </summary>
        <ValueFunction(ShortcutFunctionCategory.Output, "Stream", "Optional stream number starting from 0. Leave blank to control all streams.")> StartStreaming = 400000
        <ValueFunction(ShortcutFunctionCategory.Output, "Stream", "Optional stream number starting from 0. Leave blank to control all streams.")> StopStreaming = 400001
        <ValueFunction(ShortcutFunctionCategory.Output, "Stream", "Optional stream number starting from 0. Leave blank to control all streams.")> StartStopStreaming = 400100
        <ValueFunction(ShortcutFunctionCategory.Output, "Stream", "Set URL on Custom RTMP Stream. Optional stream number starting from 0 at start followed by comma, e.g 0,rtmp://myurl/")> StreamingSetURL = 400110

        <ValueFunction(ShortcutFunctionCategory.Output, "Stream", "Set Key on Custom RTMP Stream. Optional stream number starting from 0 at start followed by comma, e.g 0,mystreamkey")> StreamingSetKey = 400115
        <ValueFunction(ShortcutFunctionCategory.Output, "Stream", "Set Username on Custom RTMP Stream. Optional stream number starting from 0 at start followed by comma, e.g 0,username")> StreamingSetUsername = 400116
        <ValueFunction(ShortcutFunctionCategory.Output, "Stream", "Set Password on Custom RTMP Stream. Optional stream number starting from 0 at start followed by comma, e.g 0,password")> StreamingSetPassword = 400117

        ''' <summary>
        ''' The recording and external toggles at 400200 and 400300 pair with the separate start and
        ''' stop codes 11 to 14 near the top of the enum.
        ''' </summary>
        <NoInputFunction(ShortcutFunctionCategory.Output)> StartStopRecording = 400200
        <NoInputFunction(ShortcutFunctionCategory.Output)> StartStopExternal = 400300

        ''' <summary>
        ''' MultiCorder uses start, stop and toggle codes stepped by 10.
        ''' </summary>
        <NoInputFunction(ShortcutFunctionCategory.Output)> StartMultiCorder = 400400
        <NoInputFunction(ShortcutFunctionCategory.Output)> StopMultiCorder = 400410
        <NoInputFunction(ShortcutFunctionCategory.Output)> StartStopMultiCorder = 400420

        ''' <summary>
        ''' SRT codes use the same start, stop, toggle layout. A blank value here affects only
        ''' Output 1, unlike the streaming members, where a blank value means all streams.
        ''' </summary>
        <ValueFunction(ShortcutFunctionCategory.Output, "Output", "Optional output number starting from 0. Leave blank to control Output 1 only.")> StartSRTOutput = 400480
        <ValueFunction(ShortcutFunctionCategory.Output, "Output", "Optional output number starting from 0. Leave blank to control Output 1 only.")> StopSRTOutput = 400490
        <ValueFunction(ShortcutFunctionCategory.Output, "Output", "Optional output number starting from 0. Leave blank to control Output 1 only.")> StartStopSRTOutput = 400500

        ''' <summary>
        ''' Title preset codes step by 100 from 500000. SelectTitlePreset and TitleBeginAnimation
        ''' pass an explicit empty help string.
        ''' </summary>
        <InputValueFunction(ShortcutFunctionCategory.Title, "Preset Index", "")> SelectTitlePreset = 500000
        <InputFunction(ShortcutFunctionCategory.Title)> NextTitlePreset = 500100
        <InputFunction(ShortcutFunctionCategory.Title)> PreviousTitlePreset = 500200
        <InputValueFunction(ShortcutFunctionCategory.Title, "Animation", "")> TitleBeginAnimation = 500300

        <InputDurationFunction(ShortcutFunctionCategory.Input, "Wait for a Video Input to reach the end of playback.")> WaitForCompletion = 500500

        ''' <summary>
        ''' Scripting codes run from 500600 to 500630. ScriptStartDynamic takes script code as its
        ''' value, the named start and stop take a script name, and the two stop-all codes take
        ''' nothing.
        ''' </summary>
        <ValueFunction(ShortcutFunctionCategory.Scripting, "Code", "Start a dynamic script using code specified as the Value.")> ScriptStartDynamic = 500600
        <NoInputFunction(ShortcutFunctionCategory.Scripting)> ScriptStopDynamic = 500605
        <ValueFunction(ShortcutFunctionCategory.Scripting, "Script Name", "")> ScriptStart = 500610
        <ValueFunction(ShortcutFunctionCategory.Scripting, "Script Name", "")> ScriptStop = 500620
        <NoInputFunction(ShortcutFunctionCategory.Scripting)> ScriptStopAll = 500630

        ''' <summary>
        ''' This InputValueFunction passes only a category and a label, so its help text is left at
        ''' the attribute's default.
        ''' </summary>
        <InputValueFunction(ShortcutFunctionCategory.Input, "Number")> MoveInput = 501000

        ''' <summary>
        ''' Video delay recording uses InputDurationFunction with start 502000, stop 502020 and
        ''' toggle 502030.
        ''' </summary>
        <InputDurationFunction(ShortcutFunctionCategory.Input, "Start Video Delay Recording")> VideoDelayStartRecording = 502000
        <InputDurationFunction(ShortcutFunctionCategory.Input, "Stop Video Delay Recording")> VideoDelayStopRecording = 502020
        <InputDurationFunction(ShortcutFunctionCategory.Input, "Toggle Video Delay Recording")> VideoDelayStartStopRecording = 502030

        ''' <summary>
        ''' The video call source values are limited to the names listed in each help string: nine
        ''' audio sources and four outputs.
        ''' </summary>
        <InputValueFunction(ShortcutFunctionCategory.Input, "Source", "Master,Headphones,BusA,BusB,BusC,BusD,BusE,BusF,BusG")> VideoCallAudioSource = 503000
        <InputValueFunction(ShortcutFunctionCategory.Input, "Source", "Output1,Output2,Output3,Output4")> VideoCallVideoSource = 503020

        ''' <summary>
        ''' The Replay attributes take no ShortcutFunctionCategory. ReplayFunction's arguments are
        ''' an optional help string, then an optional Boolean. Recording uses start 600000, stop
        ''' 600001 and toggle 600005.
        ''' </summary>
        <ReplayFunction()> ReplayStartRecording = 600000
        <ReplayFunction()> ReplayStopRecording = 600001
        <ReplayFunction()> ReplayStartStopRecording = 600005

        ''' <summary>
        ''' Mark codes use a 0/10/20 suffix for the base, Live and Recorded variants, at 600100 and
        ''' again at 600300. The MarkInOut members take a number of seconds and pass False as their
        ''' third argument.
        ''' </summary>
        <ReplayFunction()> ReplayMarkIn = 600100
        <ReplayFunction()> ReplayMarkInLive = 600110
        <ReplayFunction()> ReplayMarkInRecorded = 600120
        <ReplayFunction()> ReplayMarkOut = 600200
        <ReplayValueFunction("Seconds", "Number of previous seconds to use when creating a new event.", False)> ReplayMarkInOut = 600300
        <ReplayValueFunction("Seconds", "Number of previous seconds to use when creating a new event.", False)> ReplayMarkInOutLive = 600310
        <ReplayValueFunction("Seconds", "Number of previous seconds to use when creating a new event.", False)> ReplayMarkInOutRecorded = 600320
        ''' <summary>
        ''' These two are declared after the 600300 group but hold lower codes, 600240 and 600250.
        ''' </summary>
        <ReplayFunction()> ReplayMarkInRecordedNow = 600240
        <ReplayFunction()> ReplayMarkCancel = 600250

        ''' <summary>
        ''' Channel selection uses 600304 to 600307. These codes fall numerically between MarkInOut
        ''' (600300) and MarkInOutLive (600310) without clashing with either.
        ''' </summary>
        <ReplayFunction()> ReplaySelectChannelAB = 600304
        <ReplayFunction()> ReplaySelectChannelA = 600305
        <ReplayFunction()> ReplaySelectChannelB = 600306
        <ReplayFunction("Swap A to B and vice versa, includes angles and playback status.")> ReplaySwapChannels = 600307

        ''' <summary>
        ''' Camera angle N is 600399 + N for channel A, 600419 + N for channel B and 600449 + N for
        ''' both. For example, ReplayBCamera5 is 600424.
        ''' </summary>
        <ReplayFunction()> ReplayACamera1 = 600400
        <ReplayFunction()> ReplayACamera2 = 600401
        <ReplayFunction()> ReplayACamera3 = 600402
        <ReplayFunction()> ReplayACamera4 = 600403
        <ReplayFunction()> ReplayACamera5 = 600404
        <ReplayFunction()> ReplayACamera6 = 600405
        <ReplayFunction()> ReplayACamera7 = 600406
        <ReplayFunction()> ReplayACamera8 = 600407
        <ReplayFunction()> ReplayBCamera1 = 600420
        <ReplayFunction()> ReplayBCamera2 = 600421
        <ReplayFunction()> ReplayBCamera3 = 600422
        <ReplayFunction()> ReplayBCamera4 = 600423
        <ReplayFunction()> ReplayBCamera5 = 600424
        <ReplayFunction()> ReplayBCamera6 = 600425
        <ReplayFunction()> ReplayBCamera7 = 600426
        <ReplayFunction()> ReplayBCamera8 = 600427

        <ReplayFunction()> ReplayCamera1 = 600450
        <ReplayFunction()> ReplayCamera2 = 600451
        <ReplayFunction()> ReplayCamera3 = 600452
        <ReplayFunction()> ReplayCamera4 = 600453
        <ReplayFunction()> ReplayCamera5 = 600454
        <ReplayFunction()> ReplayCamera6 = 600455
        <ReplayFunction()> ReplayCamera7 = 600456
        <ReplayFunction()> ReplayCamera8 = 600457

        ''' <summary>
        ''' Live, Recorded and the live toggle use 600500, 600600 and 600610.
        ''' </summary>
        <ReplayFunction()> ReplayLive = 600500
        <ReplayFunction()> ReplayRecorded = 600600
        <ReplayFunction()> ReplayLiveToggle = 600610

        ''' <summary>
        ''' Event list N is 600699 + N, so list 20 is 600719. The empty first argument skips the
        ''' optional help string and passes only the Boolean. The "Event List" bounds of 0 to 19
        ''' further down also span twenty values.
        ''' </summary>
        <ReplayFunction(, True)> ReplaySelectEvents1 = 600700
        <ReplayFunction(, True)> ReplaySelectEvents2 = 600701
        <ReplayFunction(, True)> ReplaySelectEvents3 = 600702
        <ReplayFunction(, True)> ReplaySelectEvents4 = 600703
        <ReplayFunction(, True)> ReplaySelectEvents5 = 600704
        <ReplayFunction(, True)> ReplaySelectEvents6 = 600705
        <ReplayFunction(, True)> ReplaySelectEvents7 = 600706
        <ReplayFunction(, True)> ReplaySelectEvents8 = 600707
        <ReplayFunction(, True)> ReplaySelectEvents9 = 600708
        <ReplayFunction(, True)> ReplaySelectEvents10 = 600709
        <ReplayFunction(, True)> ReplaySelectEvents11 = 600710
        <ReplayFunction(, True)> ReplaySelectEvents12 = 600711
        <ReplayFunction(, True)> ReplaySelectEvents13 = 600712
        <ReplayFunction(, True)> ReplaySelectEvents14 = 600713
        <ReplayFunction(, True)> ReplaySelectEvents15 = 600714
        <ReplayFunction(, True)> ReplaySelectEvents16 = 600715
        <ReplayFunction(, True)> ReplaySelectEvents17 = 600716
        <ReplayFunction(, True)> ReplaySelectEvents18 = 600717
        <ReplayFunction(, True)> ReplaySelectEvents19 = 600718
        <ReplayFunction(, True)> ReplaySelectEvents20 = 600719
        ''' <summary>
        ''' Here the help-text slot is skipped between the True after the bounds and the final True,
        ''' so both Booleans are set while the help string stays at its default.
        ''' </summary>
        <ReplayNumberValueFunction("Event Number", 0, 1000, True, , True)> ReplayPlayEvent = 600800
        <ReplayNumberValueFunction("Event Number", 0, 1000, True, , True)> ReplayPlayEventToOutput = 600850
        <ReplayFunction("Play all Events in active list", True)> ReplayPlayAllEvents = 600852
        <ReplayFunction("Play all Events in active list", True)> ReplayPlayAllEventsToOutput = 600854
        ''' <summary>
        ''' The value is a list of event IDs. The ToOutput variant sits at the next code, 600861.
        ''' </summary>
        <ReplayValueFunction("List of IDs", , True)> ReplayPlayEventsByID = 600860
        <ReplayValueFunction("List of IDs", , True)> ReplayPlayEventsByIDToOutput = 600861

        ''' <summary>
        ''' Play last and play selected each have a ToOutput twin: 600900 and 600950, then 601000
        ''' and 602000.
        ''' </summary>
        <ReplayFunction(, True)> ReplayPlayLastEvent = 600900
        <ReplayFunction(, True)> ReplayPlayLastEventToOutput = 600950
        <ReplayFunction(, True)> ReplayPlaySelectedEvent = 601000
        <ReplayFunction(, True)> ReplayPlaySelectedEventToOutput = 602000

        ''' <summary>
        ''' Export takes a folder as its value and passes True as the third argument.
        ''' </summary>
        <ReplayValueFunction("Folder", , True)> ReplayExportLastEvent = 610000

        ''' <summary>
        ''' Show and hide is 700000. Direction codes are change 700100, forward 700105 and backward
        ''' 700110.
        ''' </summary>
        <ReplayFunction()> ReplayShowHide = 700000
        <ReplayFunction(, True)> ReplayChangeDirection = 700100
        <ReplayFunction(, True)> ReplaySetDirectionForward = 700105
        <ReplayFunction(, True)> ReplaySetDirectionBackward = 700110

        ''' <summary>
        ''' Text setters use 700200 for the last event and 700300 for the selected event, with +2
        ''' for the per-camera form. Per the help string, "3,angle3text" sets the text of angle 3.
        ''' </summary>
        <ReplayValueFunction("Text")> ReplaySetLastEventText = 700200
        <ReplayValueFunction("Camera,Text", "Changes the text of the specified angle (1-4), example: 3,angle3text")> ReplaySetLastEventTextCamera = 700202
        <ReplayValueFunction("Text")> ReplaySetSelectedEventText = 700300
        <ReplayValueFunction("Camera,Text", "Changes the text of the specified angle (1-4), example: 3,angle3text")> ReplaySetSelectedEventTextCamera = 700302

        ''' <summary>
        ''' Toggling angle N is 700399 + N for the last event and 700499 + N for the selected event,
        ''' so ReplayToggleSelectedEventCamera6 is 700505. The single, On and Off codes at
        ''' 700420/425/430 and 700520/525/530 keep the same 100 offset between last and selected.
        ''' </summary>
        <ReplayFunction()> ReplayToggleLastEventCamera1 = 700400
        <ReplayFunction()> ReplayToggleLastEventCamera2 = 700401
        <ReplayFunction()> ReplayToggleLastEventCamera3 = 700402
        <ReplayFunction()> ReplayToggleLastEventCamera4 = 700403
        <ReplayFunction()> ReplayToggleLastEventCamera5 = 700404
        <ReplayFunction()> ReplayToggleLastEventCamera6 = 700405
        <ReplayFunction()> ReplayToggleLastEventCamera7 = 700406
        <ReplayFunction()> ReplayToggleLastEventCamera8 = 700407

        <ReplayValueFunction("Camera", "Turns on only the specified camera angle (1-8)")> ReplayLastEventSingleCameraOn = 700420
        <ReplayValueFunction("Camera", "Turns on the specified camera angle (1-8)")> ReplayLastEventCameraOn = 700425
        <ReplayValueFunction("Camera", "Turns off the specified camera angle (1-8)")> ReplayLastEventCameraOff = 700430

        <ReplayFunction()> ReplayToggleSelectedEventCamera1 = 700500
        <ReplayFunction()> ReplayToggleSelectedEventCamera2 = 700501
        <ReplayFunction()> ReplayToggleSelectedEventCamera3 = 700502
        <ReplayFunction()> ReplayToggleSelectedEventCamera4 = 700503
        <ReplayFunction()> ReplayToggleSelectedEventCamera5 = 700504
        <ReplayFunction()> ReplayToggleSelectedEventCamera6 = 700505
        <ReplayFunction()> ReplayToggleSelectedEventCamera7 = 700506
        <ReplayFunction()> ReplayToggleSelectedEventCamera8 = 700507

        <ReplayValueFunction("Camera", "Turns on only the specified camera angle (1-8)")> ReplaySelectedEventSingleCameraOn = 700520
        <ReplayValueFunction("Camera", "Turns on the specified camera angle (1-8)")> ReplaySelectedEventCameraOn = 700525
        <ReplayValueFunction("Camera", "Turns off the specified camera angle (1-8)")> ReplaySelectedEventCameraOff = 700530

        ''' <summary>
        ''' Playback codes sit in the 710000 band. Fast forward and fast backward take a speed that
        ''' the help string gives as 1 to 30 times.
        ''' </summary>
        <ReplayFunction(, True)> ReplayPlayPause = 710000
        <ReplayFunction(, True)> ReplayPlay = 710100
        <ReplayFunction(, True)> ReplayPause = 710200
        <ReplayFunction(, True)> ReplayPlayForward = 710250
        <ReplayFunction(, True)> ReplayPlayBackward = 710300
        <ReplayValueFunction("Speed", "1-30x", True)> ReplayFastForward = 710310
        <ReplayValueFunction("Speed", "1-30x", True)> ReplayFastBackward = 710320

        ''' <summary>
        ''' Per the help strings, the two fast codes switch the unit of ReplayJumpFrames. With fast
        ''' on, a value of 5 jumps 5 seconds. With fast off, it jumps 5 frames.
        ''' </summary>
        <ReplayValueFunction("Frames", , True)> ReplayJumpFrames = 720000
        <ReplayFunction("ReplayJumpFrames jumps 1 second for each value instead of 1 frame.", True)> ReplayJumpFramesFastOn = 720100
        <ReplayFunction("ReplayJumpFrames jumps 1 frame for each value instead of 1 second.", True)> ReplayJumpFramesFastOff = 720200

        ''' <summary>
        ''' Speed codes sit in the 730000 band. ReplaySetSpeed is bounded from 0 to 1 and passes
        ''' False, matching SetRateSlowMotion.
        ''' </summary>
        <ReplayValueFunction("Speed", , True)> ReplayChangeSpeed = 730000
        <ReplayNumberValueFunction("Speed", 0, 1, False, "See SetRateSlowMotion", True)> ReplaySetSpeed = 730100
        <ReplayFunction(, True)> ReplayJumpToNow = 730200

        ''' <summary>
        ''' Selection codes run from 740100 to 740250. Select all passes help text only, so its
        ''' Boolean keeps the default.
        ''' </summary>
        <ReplayFunction(, True)> ReplaySelectPreviousEvent = 740100
        <ReplayFunction(, True)> ReplaySelectNextEvent = 740200
        <ReplayFunction(, True)> ReplaySelectFirstEvent = 740210
        <ReplayFunction(, True)> ReplaySelectLastEvent = 740220
        <ReplayFunction("Select all events in active channel.")> ReplaySelectAllEvents = 740250

        ''' <summary>
        ''' The in and out point members are declared out of numeric order. Moves are at 740300 and
        ''' 740400. Updates are at 740310 and 740410. The speed updates take 740420 and 740422.
        ''' </summary>
        <ReplayValueFunction("Frames", , True)> ReplayMoveSelectedInPoint = 740300
        <ReplayValueFunction("Frames", , True)> ReplayMoveSelectedOutPoint = 740400
        <ReplayFunction("Update In point of Selected Event to current Position.", True)> ReplayUpdateSelectedInPoint = 740310
        <ReplayFunction("Update Mark Out point of Selected Event to current Position.", True)> ReplayUpdateSelectedOutPoint = 740410
        <ReplayFunction("Update Selected Event to use Current Speed.", True)> ReplayUpdateSelectedSpeed = 740420
        <ReplayFunction("Update Selected Event to use Default Speed.", True)> ReplayUpdateSelectedSpeedDefault = 740422

        ''' <summary>
        ''' For move and copy, the selected-event code is the last-event code + 100, and copy is
        ''' move + 10. So ReplayCopySelectedEvent is 740700 + 100 + 10 = 740810. Each takes an event
        ''' list index from 0 to 19.
        ''' </summary>
        <ReplayFunction(, True)> ReplayPlayNext = 740500
        <ReplayFunction(, True)> ReplayPlayPrevious = 740600
        <ReplayNumberValueFunction("Event List", 0, 19, True)> ReplayMoveLastEvent = 740700
        <ReplayNumberValueFunction("Event List", 0, 19, True)> ReplayMoveSelectedEvent = 740800

        <ReplayNumberValueFunction("Event List", 0, 19, True)> ReplayCopyLastEvent = 740710
        <ReplayNumberValueFunction("Event List", 0, 19, True)> ReplayCopySelectedEvent = 740810
        ''' <summary>
        ''' Delete and duplicate use 740850 to 740865 in steps of 5. Stopping events is 740900.
        ''' </summary>
        <ReplayFunction(, True)> ReplayDeleteLastEvent = 740850
        <ReplayFunction(, True)> ReplayDeleteSelectedEvent = 740855
        <ReplayFunction(, True)> ReplayDuplicateLastEvent = 740860
        <ReplayFunction(, True)> ReplayDuplicateSelectedEvent = 740865
        <ReplayFunction(, True)> ReplayStopEvents = 740900

        ''' <summary>
        ''' Moving the selected event up is 750100 and down is 750200. Neither passes any argument.
        ''' </summary>
        <ReplayFunction()> ReplayMoveSelectedEventUp = 750100
        <ReplayFunction()> ReplayMoveSelectedEventDown = 750200

        ''' <summary>
        ''' Per the help string, the audio source value must match a name shown in the dropdown,
        ''' such as Camera1.
        ''' </summary>
        <ReplayValueFunction("AudioSource", "Name as per dropdown box. e.g 'Camera1'")> ReplaySetAudioSource = 760000

        ''' <summary>
        ''' General-category keyboard codes sit in the 800000 band. KeyPress passes only a label,
        ''' while SendKeys also has help text.
        ''' </summary>
        <ValueFunction(ShortcutFunctionCategory.General, "Key")> KeyPress = 800000

        <ValueFunction(ShortcutFunctionCategory.General, "Keys", "Send keys to active window")> SendKeys = 800010

        ''' <summary>
        ''' NDI codes step by 100 from 900000. Selecting a source by index is bounded from 0 to 100
        ''' and passes True.
        ''' </summary>
        <InputValueFunction(ShortcutFunctionCategory.NDI, "Name")> NDISelectSourceByName = 900000
        <InputNumberValueFunction(ShortcutFunctionCategory.NDI, "Index", 0, 100, True)> NDISelectSourceByIndex = 900100
        <InputValueFunction(ShortcutFunctionCategory.NDI, "Command", "Send specified command to NDI source")> NDICommand = 900200
        <InputFunction(ShortcutFunctionCategory.NDI)> NDIStartRecording = 900300
        <InputFunction(ShortcutFunctionCategory.NDI)> NDIStopRecording = 900400

        ''' <summary>
        ''' PTZ movement uses 910200 for up, 910300 for down, 910400 for left and 910500 for right.
        ''' Diagonals add +10 for left and +20 for right, so PTZMoveDownRight is 910320. Speed is
        ''' bounded from 0 to 1, and the Boolean and help text are both omitted.
        ''' </summary>
        <InputNumberValueFunction(ShortcutFunctionCategory.PTZ, "Speed", 0, 1)> PTZMoveUp = 910200
        <InputNumberValueFunction(ShortcutFunctionCategory.PTZ, "Speed", 0, 1)> PTZMoveUpLeft = 910210
        <InputNumberValueFunction(ShortcutFunctionCategory.PTZ, "Speed", 0, 1)> PTZMoveUpRight = 910220
        <InputNumberValueFunction(ShortcutFunctionCategory.PTZ, "Speed", 0, 1)> PTZMoveDown = 910300
        <InputNumberValueFunction(ShortcutFunctionCategory.PTZ, "Speed", 0, 1)> PTZMoveDownLeft = 910310
        <InputNumberValueFunction(ShortcutFunctionCategory.PTZ, "Speed", 0, 1)> PTZMoveDownRight = 910320
        <InputNumberValueFunction(ShortcutFunctionCategory.PTZ, "Speed", 0, 1)> PTZMoveLeft = 910400
        <InputNumberValueFunction(ShortcutFunctionCategory.PTZ, "Speed", 0, 1)> PTZMoveRight = 910500
        <InputFunction(ShortcutFunctionCategory.PTZ, "Stop all PTZ movement")> PTZMoveStop = 910700
        ''' <summary>
        ''' Zoom codes are in the 920000 band. Home and focus codes are in the 930000 band, and each
        ''' band has its own stop code.
        ''' </summary>
        <InputNumberValueFunction(ShortcutFunctionCategory.PTZ, "Speed", 0, 1)> PTZZoomIn = 920100
        <InputNumberValueFunction(ShortcutFunctionCategory.PTZ, "Speed", 0, 1)> PTZZoomOut = 920200
        <InputFunction(ShortcutFunctionCategory.PTZ)> PTZZoomStop = 920300
        <InputFunction(ShortcutFunctionCategory.PTZ)> PTZHome = 930000
        <InputNumberValueFunction(ShortcutFunctionCategory.PTZ, "Speed", 0, 1)> PTZFocusFar = 930100
        <InputNumberValueFunction(ShortcutFunctionCategory.PTZ, "Speed", 0, 1)> PTZFocusNear = 930200
        <InputFunction(ShortcutFunctionCategory.PTZ)> PTZFocusStop = 930300
        <InputFunction(ShortcutFunctionCategory.PTZ)> PTZFocusAuto = 930400
        <InputFunction(ShortcutFunctionCategory.PTZ)> PTZFocusManual = 930500

        ''' <summary>
        ''' PTZ virtual input codes step by 10000 from 940000. Per the help string, the by-index
        ''' form counts matching inputs from 0.
        ''' </summary>
        <InputFunction(ShortcutFunctionCategory.PTZ, "Updates selected PTZ Virtual Input with current Position")> PTZUpdateVirtualInput = 940000
        <InputFunction(ShortcutFunctionCategory.PTZ, "Moves to the Position of the PTZ Virtual Input without selecting it into Preview")> PTZMoveToVirtualInputPosition = 950000
        <InputNumberValueFunction(ShortcutFunctionCategory.PTZ, "Index", 0, 100, True, "Moves to the Position of the PTZ Virtual Input associated with this Input. Index is first Input found starting from 0")> PTZMoveToVirtualInputPositionByIndex = 960000
        <InputFunction(ShortcutFunctionCategory.PTZ, "Creates a PTZ Virtual Input with the current Position")> PTZCreateVirtualInput = 970000


        ''' <summary>
        ''' Data source values are comma lists: a source name, an optional table and, for row
        ''' selection, a row index counted from 0. A value ending in ",5" therefore selects the
        ''' sixth row. The play and pause codes take only the name.
        ''' </summary>
        <ValueFunction(ShortcutFunctionCategory.DataSources, "Name,Table", "Name of the Data Source and Table Name (optional) eg 'Excel/CSV,Sheet1'")> DataSourcePreviousRow = 990010
        <ValueFunction(ShortcutFunctionCategory.DataSources, "Name,Table", "Name of the Data Source and Table Name (optional) eg 'Excel/CSV,Sheet1'")> DataSourceNextRow = 990020
        <ValueFunction(ShortcutFunctionCategory.DataSources, "Name,Table,Index", "Name of the Data Source, Table Name (optional) and Row Index starting from 0 eg 'Excel/CSV,Sheet1,5'")> DataSourceSelectRow = 990030
        <ValueFunction(ShortcutFunctionCategory.DataSources, "Name,Table", "Name of the Data Source, Table Name (optional) eg 'Excel/CSV,Sheet1'")> DataSourceAutoNextOnOff = 990035
        <ValueFunction(ShortcutFunctionCategory.DataSources, "Name,Table", "Name of the Data Source, Table Name (optional) eg 'Excel/CSV,Sheet1'")> DataSourceAutoNextOn = 990036
        <ValueFunction(ShortcutFunctionCategory.DataSources, "Name,Table", "Name of the Data Source, Table Name (optional) eg 'Excel/CSV,Sheet1'")> DataSourceAutoNextOff = 990037
        <ValueFunction(ShortcutFunctionCategory.DataSources, "Name", "Name of Data Source eg 'Excel/CSV'")> DataSourcePlayPause = 990040
        <ValueFunction(ShortcutFunctionCategory.DataSources, "Name", "Name of Data Source eg 'Excel/CSV'")> DataSourcePlay = 990042
        <ValueFunction(ShortcutFunctionCategory.DataSources, "Name", "Name of Data Source eg 'Excel/CSV'")> DataSourcePause = 990044

        ''' <summary>
        ''' AutoPlayNext at 991010 and AutoPlayFirst at 992010 each use toggle, +10 On and +20 Off.
        ''' </summary>
        <InputFunction(ShortcutFunctionCategory.Input, "Toggle automatically playing next item in a List")> AutoPlayNext = 991010
        <InputFunction(ShortcutFunctionCategory.Input, "Turn On automatically playing next item in a List")> AutoPlayNextOn = 991020
        <InputFunction(ShortcutFunctionCategory.Input, "Turn Off automatically playing next item in a List")> AutoPlayNextOff = 991030

        <InputFunction(ShortcutFunctionCategory.Input, "Toggle automatically playing first item in a List with Transition")> AutoPlayFirst = 992010
        <InputFunction(ShortcutFunctionCategory.Input, "Turn On automatically playing first item in a List with Transition")> AutoPlayFirstOn = 992020
        <InputFunction(ShortcutFunctionCategory.Input, "Turn Off automatically playing first item in a List with Transition")> AutoPlayFirstOff = 992030

        ''' <summary>
        ''' List codes run from 993010 to 993080. Per the help string, ListRemove counts from 1,
        ''' unlike the 0-based data source rows and stream numbers.
        ''' </summary>
        <InputFunction(ShortcutFunctionCategory.Input)> ListPlayOut = 993010
        <InputFunction(ShortcutFunctionCategory.Input)> ListShowHide = 993020
        <InputValueFunction(ShortcutFunctionCategory.Input, "Filename", "Add Filename to List")> ListAdd = 993050
        <InputValueFunction(ShortcutFunctionCategory.Input, "Index", "Remove from List by Index starting from 1")> ListRemove = 993060
        <InputFunction(ShortcutFunctionCategory.Input, "Remove all items from List")> ListRemoveAll = 993065
        <InputValueFunction(ShortcutFunctionCategory.Input, "Filename", "Export List as M3U to Filename")> ListExport = 993070
        <InputFunction(ShortcutFunctionCategory.Input, "Shuffle (randomize) List")> ListShuffle = 993080

        ''' <summary>
        ''' ActivatorRefresh is a General-category code with no input.
        ''' </summary>
        <NoInputFunction(ShortcutFunctionCategory.General, "Refresh all activator device lights and controls")> ActivatorRefresh = 994010

        ''' <summary>
        ''' Browser codes run from 995001 to 995050. Enable and disable pairs differ by 5, and
        ''' navigation takes a URL value.
        ''' </summary>
        <InputFunction(ShortcutFunctionCategory.Browser)> BrowserReload = 995001
        <InputFunction(ShortcutFunctionCategory.Browser)> BrowserMouseEnabled = 995010
        <InputFunction(ShortcutFunctionCategory.Browser)> BrowserMouseDisabled = 995015
        <InputFunction(ShortcutFunctionCategory.Browser)> BrowserKeyboardEnabled = 995020
        <InputFunction(ShortcutFunctionCategory.Browser)> BrowserKeyboardDisabled = 995025
        <InputFunction(ShortcutFunctionCategory.Browser)> BrowserBack = 995030
        <InputFunction(ShortcutFunctionCategory.Browser)> BrowserForward = 995040
        <InputValueFunction(ShortcutFunctionCategory.Browser, "URL", "URL")> BrowserNavigate = 995050

        <NoInputFunction(ShortcutFunctionCategory.General)> CallManagerShowHide = 998001
        ''' <summary>
        ''' This Fullscreen toggle is separate from the FullscreenOn and FullscreenOff codes at 9
        ''' and 10.
        ''' </summary>
        <NoInputFunction(ShortcutFunctionCategory.Output, "Toggles Fullscreen On or Off")> Fullscreen = 999001

        ''' <summary>
        ''' The transition effect for button N is 999299 + N. The parentheses around each help
        ''' string only group a constant and do not change it.
        ''' </summary>
        <ValueFunction(ShortcutFunctionCategory.Transition, "Transition", ("Change Transition for Button 1"))> SetTransitionEffect1 = 999300
        <ValueFunction(ShortcutFunctionCategory.Transition, "Transition", ("Change Transition for Button 2"))> SetTransitionEffect2 = 999301
        <ValueFunction(ShortcutFunctionCategory.Transition, "Transition", ("Change Transition for Button 3"))> SetTransitionEffect3 = 999302
        <ValueFunction(ShortcutFunctionCategory.Transition, "Transition", ("Change Transition for Button 4"))> SetTransitionEffect4 = 999303

        ''' <summary>
        ''' The transition duration for button N is 999399 + N. The duration is taken as text
        ''' labelled in milliseconds, not as a bounded number.
        ''' </summary>
        <ValueFunction(ShortcutFunctionCategory.Transition, "Duration MS", ("Change Transition Duration for Button 1"))> SetTransitionDuration1 = 999400
        <ValueFunction(ShortcutFunctionCategory.Transition, "Duration MS", ("Change Transition Duration for Button 2"))> SetTransitionDuration2 = 999401
        <ValueFunction(ShortcutFunctionCategory.Transition, "Duration MS", ("Change Transition Duration for Button 3"))> SetTransitionDuration3 = 999402
        <ValueFunction(ShortcutFunctionCategory.Transition, "Duration MS", ("Change Transition Duration for Button 4"))> SetTransitionDuration4 = 999403

        ''' <summary>
        ''' Large input preview codes are show 999600, hide 999610 and toggle 999620. At 999620, the
        ''' toggle is the highest code in the enum.
        ''' </summary>
        <InputFunction(ShortcutFunctionCategory.Input, "Shows large preview of input")> InputPreviewShow = 999600
        <InputFunction(ShortcutFunctionCategory.Input, "Hides large preview of input")> InputPreviewHide = 999610
        <InputFunction(ShortcutFunctionCategory.Input, "Toggles large preview of input")> InputPreviewShowHide = 999620
    End Enum

End Namespace
