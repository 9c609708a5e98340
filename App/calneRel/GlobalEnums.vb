' Holds the shared enumerations for edition checks, export sizes, input kinds, decoder status,
' field order, extended video formats, event value types and external controls. Most members carry
' explicit numbers, so stored or native values must be matched by number rather than by position
' in the list.
Namespace calneRel
    Public Enum EditionResult
        'Value returned when using the Edition system
        OK = 0
        Expired = 1
        DifferentMachine = 2
        Corrupt = 3
        Empty = 4
        InvalidDate = 5
        DifferentMachineActivate = 6
    End Enum
    ''' <summary>
    ''' Apart from Default (0), each value is the frame height in lines, so HD720 converts directly
    ''' to the number 720.
    ''' </summary>
    Public Enum ExportVideoResolution
        [Default] = 0
        HD1080 = 1080
        HD720 = 720
        SD = 480
    End Enum
    ''' <summary>
    ''' Values are sparse (0 to 5, then 10, 30 and 40), so a range check such as value &lt;= 5 would
    ''' miss Fullscreen2, External3 and External4, and casting an integer such as 7 gives an unnamed
    ''' value.
    ''' </summary>
    Public Enum ExtendedInputType
        Recording = 0
        Virtual = 1
        External = 2
        Virtual2 = 3
        External2 = 4
        Recording2 = 5
        Fullscreen2 = 10
        External3 = 30
        External4 = 40
    End Enum
    ''' <summary>
    ''' END_OF_FILE is an eight-digit hex literal with its top bit set, so in this Integer-based
    ''' enum it is a negative number; only SUCCESS is 0.
    ''' </summary>
    Public Enum FFError
        SUCCESS = 0
        'End of File
        END_OF_FILE = &HDFB9B0BB
    End Enum
    ''' <summary>
    ''' Progressive is 0, so an unset FieldOrder means no interlacing.
    ''' </summary>
    Public Enum FieldOrder
        Progressive = 0
        UpperFieldFirst = 1
        LowerFieldFirst = 2
    End Enum
    ''' <summary>
    ''' Numbering runs without gaps from INVALID at 1024 up to 1113, so the real formats fill 1025
    ''' to 1113, which is 89 values.
    ''' </summary>
    Public Enum EVideoModeExt
        ' New video modes
        VID_FMT_EXT_INVALID = 1024
        VID_FMT_EXT_CUSTOM = 1025
        VID_FMT_EXT_DVB_ASI = 1026
        VID_FMT_EXT_576I_5000 = 1027
        VID_FMT_EXT_486I_5994 = 1028
        VID_FMT_EXT_720P_2398 = 1029
        VID_FMT_EXT_720P_2400 = 1030
        VID_FMT_EXT_720P_2500 = 1031
        VID_FMT_EXT_720P_2997 = 1032
        VID_FMT_EXT_720P_3000 = 1033
        VID_FMT_EXT_720P_4795 = 1034
        VID_FMT_EXT_720P_4800 = 1035
        VID_FMT_EXT_720P_5000 = 1036
        VID_FMT_EXT_720P_5994 = 1037
        VID_FMT_EXT_720P_6000 = 1038
        VID_FMT_EXT_1080I_5000 = 1039
        VID_FMT_EXT_1080I_5994 = 1040
        VID_FMT_EXT_1080I_6000 = 1041
        VID_FMT_EXT_1080PSF_2398 = 1042
        VID_FMT_EXT_1080PSF_2400 = 1043
        VID_FMT_EXT_1080PSF_2500 = 1044
        VID_FMT_EXT_1080PSF_2997 = 1045
        VID_FMT_EXT_1080PSF_3000 = 1046
        VID_FMT_EXT_1080P_2398 = 1047
        VID_FMT_EXT_1080P_2400 = 1048
        VID_FMT_EXT_1080P_2500 = 1049
        VID_FMT_EXT_1080P_2997 = 1050
        VID_FMT_EXT_1080P_3000 = 1051
        VID_FMT_EXT_1080P_4795 = 1052
        VID_FMT_EXT_1080P_4800 = 1053
        VID_FMT_EXT_1080P_5000 = 1054
        VID_FMT_EXT_1080P_5994 = 1055
        VID_FMT_EXT_1080P_6000 = 1056
        VID_FMT_EXT_2K_1080PSF_2398 = 1057
        VID_FMT_EXT_2K_1080PSF_2400 = 1058
        VID_FMT_EXT_2K_1080PSF_2500 = 1059
        VID_FMT_EXT_2K_1080PSF_2997 = 1060
        VID_FMT_EXT_2K_1080PSF_3000 = 1061
        VID_FMT_EXT_2K_1080P_2398 = 1062
        VID_FMT_EXT_2K_1080P_2400 = 1063
        VID_FMT_EXT_2K_1080P_2500 = 1064
        VID_FMT_EXT_2K_1080P_2997 = 1065
        VID_FMT_EXT_2K_1080P_3000 = 1066
        VID_FMT_EXT_2K_1080P_4795 = 1067
        VID_FMT_EXT_2K_1080P_4800 = 1068
        VID_FMT_EXT_2K_1080P_5000 = 1069
        VID_FMT_EXT_2K_1080P_5994 = 1070
        VID_FMT_EXT_2K_1080P_6000 = 1071
        VID_FMT_EXT_2K_1556I_1499 = 1072
        VID_FMT_EXT_2K_1556I_1500 = 1073
        VID_FMT_EXT_2160P_2398 = 1074
        VID_FMT_EXT_2160P_2400 = 1075
        VID_FMT_EXT_2160P_2500 = 1076
        VID_FMT_EXT_2160P_2997 = 1077
        VID_FMT_EXT_2160P_3000 = 1078
        VID_FMT_EXT_2160P_4795 = 1079
        VID_FMT_EXT_2160P_4800 = 1080
        VID_FMT_EXT_2160P_5000 = 1081
        VID_FMT_EXT_2160P_5994 = 1082
        VID_FMT_EXT_2160P_6000 = 1083
        VID_FMT_EXT_4K_2160P_2398 = 1084
        VID_FMT_EXT_4K_2160P_2400 = 1085
        VID_FMT_EXT_4K_2160P_2500 = 1086
        VID_FMT_EXT_4K_2160P_2997 = 1087
        VID_FMT_EXT_4K_2160P_3000 = 1088
        VID_FMT_EXT_4K_2160P_4795 = 1089
        VID_FMT_EXT_4K_2160P_4800 = 1090
        VID_FMT_EXT_4K_2160P_5000 = 1091
        VID_FMT_EXT_4K_2160P_5994 = 1092
        VID_FMT_EXT_4K_2160P_6000 = 1093
        VID_FMT_EXT_4320P_2398 = 1094
        VID_FMT_EXT_4320P_2400 = 1095
        VID_FMT_EXT_4320P_2500 = 1096
        VID_FMT_EXT_4320P_2997 = 1097
        VID_FMT_EXT_4320P_3000 = 1098
        VID_FMT_EXT_4320P_4795 = 1099
        VID_FMT_EXT_4320P_4800 = 1100
        VID_FMT_EXT_4320P_5000 = 1101
        VID_FMT_EXT_4320P_5994 = 1102
        VID_FMT_EXT_4320P_6000 = 1103
        VID_FMT_EXT_8K_4320P_2398 = 1104
        VID_FMT_EXT_8K_4320P_2400 = 1105
        VID_FMT_EXT_8K_4320P_2500 = 1106
        VID_FMT_EXT_8K_4320P_2997 = 1107
        VID_FMT_EXT_8K_4320P_3000 = 1108
        VID_FMT_EXT_8K_4320P_4795 = 1109
        VID_FMT_EXT_8K_4320P_4800 = 1110
        VID_FMT_EXT_8K_4320P_5000 = 1111
        VID_FMT_EXT_8K_4320P_5994 = 1112
        VID_FMT_EXT_8K_4320P_6000 = 1113
        ''' <summary>
        ''' Shares 1113 with the last 8K format to mark the upper bound; when two names share a
        ''' value, Enum.ToString may return either name.
        ''' </summary>
        VID_FMT_EXT_LAST_ENTRY_V1 = 1113
        ''' <summary>
        ''' PAL, NTSC and the HSDL pair below reuse 1027, 1028, 1072 and 1073, so each compares
        ''' equal to the format it duplicates.
        ''' </summary>
        VID_FMT_EXT_PAL = 1027
        VID_FMT_EXT_NTSC = 1028
        VID_FMT_EXT_HSDL_1499 = 1072
        VID_FMT_EXT_HSDL_1500 = 1073
    End Enum
    ''' <summary>
    ''' Members take implicit values 0 to 3, with None as the default.
    ''' </summary>
    Public Enum GlobalEventValueType
        None
        [Boolean]
        [Integer]
        [Single]
    End Enum
    ''' <summary>
    ''' Key is implicitly 0, while the others step by tens.
    ''' </summary>
    Friend Enum ExternalControlType
        Key
        Shuttle = 10
        JogWheel = 20
        MouseWheel = 30
    End Enum
End Namespace
