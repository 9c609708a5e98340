Imports System.Runtime.InteropServices

Namespace calneRel.ASIO
''' <summary>
''' BASSASIONotify flags.
''' </summary>
Public Enum BASSASIONotify
    ''' <summary>
    ''' Notification that the device's sample rate has changed.
    ''' </summary>
    BASS_ASIO_NOTIFY_RATE = 1
    ''' <summary>
    ''' Notification of a device reset.
    ''' </summary>
    BASS_ASIO_NOTIFY_RESET = 2
End Enum

''' <summary>
''' BassasioReset flags
''' </summary>
<Flags()> _
Public Enum BASSASIOReset
    ''' <summary>
    ''' Each value is a separate bit, so several resets can be requested in one call by combining
    ''' them with Or.
    ''' </summary>
    BASS_ASIO_RESET_ENABLE = 1
    BASS_ASIO_RESET_JOIN = 2
    BASS_ASIO_RESET_PAUSE = 4
    BASS_ASIO_RESET_FORMAT = 8
    BASS_ASIO_RESET_RATE = 16
    BASS_ASIO_RESET_VOLUME = 32
End Enum

''' <summary>
''' BassASIOInit flags.
''' </summary>
<Flags()> _
Public Enum BASSASIOInit
    ''' <summary>
    ''' Default.
    ''' </summary>
    BASS_ASIO_DEFAULT = 0
    ''' <summary>
    ''' These are bits, not a sequence: THREAD is 1 and JOINORDER is 2, so both can be set together,
    ''' and DEFAULT adds neither.
    ''' </summary>
    BASS_ASIO_JOINORDER = 2
    BASS_ASIO_THREAD = 1
End Enum

''' <summary>
''' BassASIO Format flags.
''' </summary>
Public Enum BASSASIOFormat
    ''' <summary>
    ''' These are single values, not bits: 17 Or 18 gives 19, which reads as FLOAT, so never combine
    ''' formats.
    ''' </summary>
    BASS_ASIO_FORMAT_16BIT = 16
    BASS_ASIO_FORMAT_24BIT = 17
    BASS_ASIO_FORMAT_32BIT = 18
    BASS_ASIO_FORMAT_FLOAT = 19
    BASS_ASIO_FORMAT_DSD_LSB = 32
    BASS_ASIO_FORMAT_DSD_MSB = 33
    BASS_ASIO_FORMAT_UNKNOWN = -1
End Enum

''' <summary>
''' BASSASIOActive flags
''' </summary>
Public Enum BASSASIOActive
    BASS_ASIO_ACTIVE_DISABLED = 0
    BASS_ASIO_ACTIVE_ENABLED = 1
    BASS_ASIO_ACTIVE_PAUSED = 2
End Enum

''' <summary>
''' Structure to store the information about an audio device.
''' </summary>
<StructLayout(LayoutKind.Sequential)> _
Public Structure BASS_ASIO_DEVICEINFO_INTERNAL
    ''' <summary>
    ''' These fields are pointers, not strings: the marshaller copies only the address, so the text
    ''' must be read from it separately.
    ''' </summary>
    Public name As IntPtr       'description string of the device
    Public driver As IntPtr     'driver
End Structure

''' <summary>
''' Structure to store information about a specific ASIO channel
''' </summary>
<StructLayout(LayoutKind.Sequential)> _
Public Structure BASS_ASIO_CHANNELINFO
    ''' <summary>
    ''' channel group (for grouping channels together). This allows an app to pair mono channels together to make stereo ones, for example. 
    ''' </summary>
    Public group As Integer
    ''' <summary>
    ''' sample format (one of the BASS_ASIO_FORMAT_xxx values)
    ''' </summary>
    Public format As BASSASIOFormat
    ''' <summary>
    ''' channel name
    ''' </summary>
    <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=32)> _
    Public name As String
End Structure
End Namespace
