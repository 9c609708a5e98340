Imports System.Runtime.InteropServices

''' <summary>
''' WriteHeader stores the value minus 1 in the 2-bit profile field, so AACLC (2) is written as 1.
''' </summary>
Public Enum MPEG4AudioObjectType
    AACMain = 1
    AACLC = 2
    AACSSR = 3
    AACLTP = 4
End Enum

''' <summary>
''' Sampling-frequency and channel tables of the ADTS header (ISO/IEC 13818-7). Channel
''' configuration 7 is the 8-channel layout.
''' </summary>
Friend Module ADTSTables
    ''' <summary>
    ''' A rate's position in this array is the 4-bit sampling-frequency index, for example 44100 at
    ''' 4. With 13 entries, indices 13 to 15 have no rate.
    ''' </summary>
    Friend ReadOnly SampleRates() As Integer = {96000, 88200, 64000, 48000, 44100, 32000, 24000, 22050, 16000, 12000, 11025, 8000, 7350}

    Friend Function ChannelConfig(channels As Integer) As Integer
        If channels = 8 Then Return 7
        Return channels
    End Function

    Friend Function ChannelCount(config As Integer) As Integer
        If config = 7 Then Return 8
        Return config
    End Function
End Module

''' <summary>
''' Writes the 7-byte ADTS header (no CRC) in front of one raw AAC frame of payloadLength bytes.
''' </summary>
Public Class ADTSWriter
    Private m_ObjectType As Integer
    Private m_RateIndex As Integer
    Private m_ChannelConfig As Integer

    Public Sub New(objectType As MPEG4AudioObjectType, sampleRate As Integer, channels As Integer)
        m_ObjectType = objectType
        ' Only an exact match is accepted: 48000 gives index 3, while 44000 gives -1 and throws.
        m_RateIndex = Array.IndexOf(ADTSTables.SampleRates, sampleRate)
        If m_RateIndex < 0 Then Throw New VCException("ADTS: sample rate not supported: " & sampleRate)
        m_ChannelConfig = ADTSTables.ChannelConfig(channels)
    End Sub

    Public Sub WriteHeader(buf() As Byte, payloadLength As Integer)
        ' The 13-bit frame length includes the 7 header bytes, so a 200-byte payload gives 207.
        Dim frameLength As Integer = payloadLength + 7
        buf(0) = &HFF
        ' 0xFFF sync word, MPEG-4, layer 0, and protection-absent set, because no CRC follows.
        buf(1) = &HF1
        ' Profile goes in bits 7-6, rate index in bits 5-2, and the channel configuration's top
        ' bit in bit 0. For AACLC at 48000 in stereo this is (1<<6) Or (3<<2) = &H4C.
        buf(2) = CByte((((m_ObjectType - 1) And 3) << 6) Or (m_RateIndex << 2) Or ((m_ChannelConfig >> 2) And 1))
        ' For 207 the bytes trace as 207>>11 = 0 here, 207>>3 = 25 in byte 4, and (207 And 7)<<5
        ' Or &H1F = &HFF in byte 5.
        buf(3) = CByte(((m_ChannelConfig And 3) << 6) Or ((frameLength >> 11) And 3))
        buf(4) = CByte((frameLength >> 3) And &HFF)
        buf(5) = CByte(((frameLength And 7) << 5) Or &H1F)
        ' The last six bits of buffer fullness &H7FF, then 0 for a single raw data block.
        buf(6) = &HFC
    End Sub
End Class

''' <summary>
''' Reads an ADTS header. FramesOffset is where the raw frame starts (7, or 9 with a CRC) and
''' FrameLength the length of header and frame together.
''' </summary>
Public Class ADTSReader
    Private m_SampleRate As Integer
    Private m_Channels As Integer
    Private m_FramesOffset As Integer
    Private m_FrameLength As Integer

    Public Sub ReadHeader(p As IntPtr)
        Dim h(6) As Byte
        ' p must point at 7 readable bytes.
        Marshal.Copy(p, h, 0, 7)
        If h(0) <> &HFF Or (h(1) And &HF0) <> &HF0 Then Throw New VCException("ADTS: no sync word")

        Dim rateIndex As Integer = (h(2) >> 2) And &HF
        If rateIndex >= ADTSTables.SampleRates.Length Then Throw New VCException("ADTS: bad sample rate index")
        m_SampleRate = ADTSTables.SampleRates(rateIndex)
        ' The configuration spans bit 0 of byte 2 and the top two bits of byte 3; 7 reads back as
        ' 8.
        m_Channels = ADTSTables.ChannelCount(((h(2) And 1) << 2) Or (h(3) >> 6))
        ' A protection-absent bit of 1 means no CRC, so the frame starts after 7 bytes, otherwise
        ' after 9.
        m_FramesOffset = If((h(1) And 1) = 1, 7, 9)
        m_FrameLength = ((h(3) And 3) << 11) Or (CInt(h(4)) << 3) Or (h(5) >> 5)
    End Sub

    Public ReadOnly Property SampleRate As Integer
        Get
            Return m_SampleRate
        End Get
    End Property

    Public ReadOnly Property Channels As Integer
        Get
            Return m_Channels
        End Get
    End Property

    Public ReadOnly Property FramesOffset As Integer
        Get
            Return m_FramesOffset
        End Get
    End Property

    Public ReadOnly Property FrameLength As Integer
        Get
            Return m_FrameLength
        End Get
    End Property
End Class
