' Maps controller message kinds and activator events to fixed numeric codes. The events are
' grouped into numbered bands: inputs and their audio routing from 100, overlays at 300, global
' toggles from 350, master and bus audio from 400, replay from 600 and video call audio sources at
' 700. Attributes on the members tag input-related events and the button press event, and they can
' be read through reflection on the enum fields.
Imports System.Runtime.CompilerServices
Imports GForceComponents

Namespace calneRel

    ''' <summary>
    ''' Explicit values keep each member's number fixed even if members are reordered or added.
    ''' </summary>
    Public Enum ActivatorMessageType
        Note = 0
        ControlChange = 20
    End Enum

    Public Enum ActivatorEvent

        ''' <summary>
        ''' None is 0, so an ActivatorEvent variable that has not been assigned reads as None.
        ''' </summary>
        None = 0
        [Default] = 1

        ''' <summary>
        ''' The mix variants follow the main entry consecutively, so mix n is 100 + n - 1. For
        ''' example, Mix3 is 102. Preview follows the same pattern from 110.
        ''' </summary>
        <InputActivator> Input = 100 ' The currently selected/active input
        <InputActivator> InputMix2 = 101 ' The currently selected/active input on mix2
        <InputActivator> InputMix3 = 102 ' The currently selected/active input on mix3
        <InputActivator> InputMix4 = 103 ' The currently selected/active input on mix4

        <InputActivator> InputPreview = 110 ' The currently selected/active preview input
        <InputActivator> InputPreviewMix2 = 111 ' The currently selected/active preview input on Mix2
        <InputActivator> InputPreviewMix3 = 112 ' The currently selected/active preview input on Mix3
        <InputActivator> InputPreviewMix4 = 113 ' The currently selected/active preview input on Mix4

        ''' <summary>
        ''' Dynamic slot n is 119 + n, giving 120 to 123.
        ''' </summary>
        <InputActivator> InputDynamic1 = 120
        <InputActivator> InputDynamic2 = 121
        <InputActivator> InputDynamic3 = 122
        <InputActivator> InputDynamic4 = 123

        <InputActivator> InputPlaying = 150

        <InputActivator> InputVolume = 200

        <InputActivator> InputAudio = 210
        <InputActivator> InputSolo = 230
        <InputActivator> InputHeadphones = 240
        <InputActivator> InputMasterAudio = 250
        <InputActivator> InputBusAAudio = 260
        ''' <summary>
        ''' Bus B sits 10 above bus A, but buses C to G step by 1 (271 to 275), so one fixed stride
        ''' cannot derive a bus number from A.
        ''' </summary>
        <InputActivator> InputBusBAudio = 270
        <InputActivator> InputBusCAudio = 271
        <InputActivator> InputBusDAudio = 272
        <InputActivator> InputBusEAudio = 273
        <InputActivator> InputBusFAudio = 274
        <InputActivator> InputBusGAudio = 275
        ''' <summary>
        ''' Channel mixer n is 279 + n. For example, mixer 16 is 295.
        ''' </summary>
        <InputActivator> InputVolumeChannelMixer1 = 280
        <InputActivator> InputVolumeChannelMixer2 = 281
        <InputActivator> InputVolumeChannelMixer3 = 282
        <InputActivator> InputVolumeChannelMixer4 = 283
        <InputActivator> InputVolumeChannelMixer5 = 284
        <InputActivator> InputVolumeChannelMixer6 = 285
        <InputActivator> InputVolumeChannelMixer7 = 286
        <InputActivator> InputVolumeChannelMixer8 = 287
        <InputActivator> InputVolumeChannelMixer9 = 288
        <InputActivator> InputVolumeChannelMixer10 = 289
        <InputActivator> InputVolumeChannelMixer11 = 290
        <InputActivator> InputVolumeChannelMixer12 = 291
        <InputActivator> InputVolumeChannelMixer13 = 292
        <InputActivator> InputVolumeChannelMixer14 = 293
        <InputActivator> InputVolumeChannelMixer15 = 294
        <InputActivator> InputVolumeChannelMixer16 = 295

        ''' <summary>
        ''' Overlay n is 299 + n, giving 300 to 303.
        ''' </summary>
        <InputActivator> Overlay1 = 300
        <InputActivator> Overlay2 = 301
        <InputActivator> Overlay3 = 302
        <InputActivator> Overlay4 = 303

        ''' <summary>
        ''' The members from FadeToBlack through Fullscreen carry no InputActivator attribute,
        ''' unlike the input groups above.
        ''' </summary>
        FadeToBlack = 350
        Recording = 360
        Streaming = 365
        External = 370
        MultiCorder = 374
        Fullscreen = 380

        MasterVolume = 400
        MasterAudio = 410
        MasterHeadphones = 420

        ''' <summary>
        ''' Each bus has a volume and audio pair. For A and B the audio value is volume + 10. For C
        ''' to G it is volume + 5, with the volumes 540 to 580 stepping by 10.
        ''' </summary>
        BusAVolume = 500
        BusAAudio = 510
        BusBVolume = 520
        BusBAudio = 530
        BusCVolume = 540
        BusCAudio = 545
        BusDVolume = 550
        BusDAudio = 555
        BusEVolume = 560
        BusEAudio = 565
        BusFVolume = 570
        BusFAudio = 575
        BusGVolume = 580
        BusGAudio = 585

        ReplayPlaying = 600
        ''' <summary>
        ''' Replay camera n is 601 + n (602 to 609). The A cameras are 609 + n (610 to 617), and the
        ''' B cameras are 619 + n (620 to 627).
        ''' </summary>
        ReplayCamera1 = 602
        ReplayCamera2 = 603
        ReplayCamera3 = 604
        ReplayCamera4 = 605
        ReplayCamera5 = 606
        ReplayCamera6 = 607
        ReplayCamera7 = 608
        ReplayCamera8 = 609
        ReplayACamera1 = 610
        ReplayACamera2 = 611
        ReplayACamera3 = 612
        ReplayACamera4 = 613
        ReplayACamera5 = 614
        ReplayACamera6 = 615
        ReplayACamera7 = 616
        ReplayACamera8 = 617
        ReplayBCamera1 = 620
        ReplayBCamera2 = 621
        ReplayBCamera3 = 622
        ReplayBCamera4 = 623
        ReplayBCamera5 = 624
        ReplayBCamera6 = 625
        ReplayBCamera7 = 626
        ReplayBCamera8 = 627
        ReplayRecording = 630
        ReplayPlayForward = 632
        ReplayPlayBackward = 633

        ''' <summary>
        ''' Master is 700 and headphones 701, then buses A to G take 702 to 708 in letter order.
        ''' </summary>
        <InputActivator> VideoCallAudioSourceMaster = 700
        <InputActivator> VideoCallAudioSourceHeadphones = 701
        <InputActivator> VideoCallAudioSourceBusA = 702
        <InputActivator> VideoCallAudioSourceBusB = 703
        <InputActivator> VideoCallAudioSourceBusC = 704
        <InputActivator> VideoCallAudioSourceBusD = 705
        <InputActivator> VideoCallAudioSourceBusE = 706
        <InputActivator> VideoCallAudioSourceBusF = 707
        <InputActivator> VideoCallAudioSourceBusG = 708

        ''' <summary>
        ''' ButtonPress is the only member tagged NoNoteToActivator, and it sits apart at 1000.
        ''' </summary>
        <NoNoteToActivator> ButtonPress = 1000
    End Enum

End Namespace
