Imports System.Runtime.InteropServices
Imports zaldeTix.calneRelCodecLibrary

''' <summary>
''' Audio decoder over a codec library instance that the subclass has configured. The payload
''' after the header (offset bytes) is decoded, and the samples keep the packet's timestamp.
''' The instance is destroyed with the decoder.
''' </summary>
Public Class FFAudioDecoder
    Inherits VCAudioDecoderBase

    Protected m_Instance As IntPtr
    Protected m_Channels As Integer
    Protected m_SampleRate As Integer
    Private m_Frame As New FFFrame(8)

    Public Sub New(instance As IntPtr, channels As Integer, sampleRate As Integer)
        m_Instance = instance
        m_Channels = channels
        m_SampleRate = sampleRate
    End Sub

    Public Overrides Function WriteSamples(buf As IntPtr, offset As Integer, len As Integer, pts As Long) As Boolean
        Dim p As New FFPacket
        p.Buffer = IntPtr.Add(buf, offset)
        p.Length = len - offset
        p.PTS = pts
        Return FF_DecodePacket(m_Instance, FFStreamType.Audio, p) = 0
    End Function

    Public Overrides Function ReadSamples() As VCSample
        If FF_ReadFrame(m_Instance, FFStreamType.Audio, m_Frame) <> 0 Then Return Nothing

        Dim s As New VCSample(m_Frame.NumSamples, m_Channels, m_SampleRate)
        Marshal.Copy(m_Frame.Data(0), s.Samples, 0, s.Samples.Length)
        s.Timestamp = m_Frame.PTS
        Return s
    End Function

    Protected Overrides Sub DisposeInternal()
        If m_Instance <> IntPtr.Zero Then
            FF_DestroyInstance(m_Instance)
            m_Instance = IntPtr.Zero
        End If
        MyBase.DisposeInternal()
    End Sub
End Class
