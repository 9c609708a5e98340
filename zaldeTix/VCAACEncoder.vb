' Encodes interleaved float samples to AAC through the native codec library, adding ADTS headers
' when asked. WriteSamples appends input to a byte staging buffer and cuts it into fixed-size
' frames. Each frame is converted to planar floats in unmanaged memory and submitted.
' ReadAllSamples then drains every ready packet into a locked queue. Unconsumed bytes shift to the
' front of the staging buffer for the next call, and ReadSamples dequeues results from the
' consuming thread.
Imports System.Runtime.InteropServices
Imports zaldeTix.calneRelCodecLibrary

Public Class VCAACEncoder
    Inherits VCAudioEncoderBase

    Private m_SampleRate As Integer
    Private m_Channels As Integer
    Private m_Bitrate As Integer
    Private m_Instance As IntPtr
    Private m_FixedSamplesPerChannel As Integer
    ''' <summary>
    ''' Staging area for interleaved floats not yet encoded; m_TempBufferPosition is a byte offset
    ''' into it.
    ''' </summary>
    Private m_TempBuffer() As Single
    Private m_TempBufferPosition As Integer
    Private m_TempBufferTimestamp As Long
    Private m_FixedBuffer() As Single
    Private m_OutQueue As Queue(Of VCData)
    Private m_OutLength As Integer
    Private m_ADTS As ADTSWriter
    Private m_HeaderLength As Integer = 0
    Private Const BytesPerSample As Integer = 4
    Private m_Frame As New FFFrame(8)

    Public Sub New(sampleRate As Integer, ch As Integer, br As Integer, adts As Boolean)

        If ch > 8 Then
            Throw New VCException("This encoder supports a maximum of 8 channels Of audio.")
        End If

        m_SampleRate = sampleRate
        m_Channels = ch
        m_Bitrate = br

        m_Instance = calneRelCodecLibrary.FF_CreateInstance
        If m_Instance = IntPtr.Zero Then
            Throw New VCException("Error creating encoder instance.")
        End If

        ' FF_SetAudioCodec receives this value, and the frame buffers below are sized from it
        ' after the call.
        m_FixedSamplesPerChannel = 0

        Dim res As Integer
        res = calneRelCodecLibrary.FF_SetAudioCodec(m_Instance, "aac", 0, sampleRate, ch, br, m_FixedSamplesPerChannel, 0)
        If res <> 0 Then
            Throw New VCException("Error configuring audio encoder: " & res)
        End If

        Dim tmpSz As Integer
        ' The staging buffer holds one second of interleaved audio, 48000 × 2 = 96000 floats for
        ' stereo.
        tmpSz = sampleRate * ch
        ReDim m_TempBuffer(tmpSz - 1)

        tmpSz = m_FixedSamplesPerChannel * ch
        ReDim m_FixedBuffer(tmpSz - 1)
        ' Bytes of one planar frame handed to the encoder, e.g. 1024 × 2 × 4 = 8192. This memory
        ' sits on the unmanaged heap and is freed in DisposeInternal.
        m_OutLength = (m_FixedSamplesPerChannel * ch * BytesPerSample)

        m_Frame.NumSamples = m_FixedSamplesPerChannel
        m_Frame.Data(0) = Marshal.AllocHGlobal(m_OutLength)

        m_OutQueue = New Queue(Of VCData)

        If adts Then
            m_ADTS = New ADTSWriter(MPEG4AudioObjectType.AACLC, sampleRate, ch)
            ' Each output buffer reserves 7 bytes ahead of the payload for the ADTS header.
            m_HeaderLength = 7
        End If

    End Sub

    Protected Overrides Sub DisposeInternal()

        If m_Instance <> IntPtr.Zero Then
            calneRelCodecLibrary.FF_DestroyInstance(m_Instance)
            m_Instance = IntPtr.Zero
        End If

        If m_Frame.Data(0) <> IntPtr.Zero Then
            Marshal.FreeHGlobal(m_Frame.Data(0))
            m_Frame.Data(0) = IntPtr.Zero
        End If

        MyBase.DisposeInternal()
    End Sub

    Public ReadOnly Property FixedSamplesPerChannel() As Integer
        Get
            Return m_FixedSamplesPerChannel
        End Get
    End Property


    Public Overrides Function WriteSamples(s As VCSample) As Boolean
        Dim totalLen As Integer
        ' Byte length of the incoming block, counted with the encoder's channel count.
        totalLen = s.SamplesPerChannel * m_Channels * BytesPerSample

        'Copy all the samples to the temp buffer
        Buffer.BlockCopy(s.Samples, 0, m_TempBuffer, m_TempBufferPosition, totalLen)
        m_TempBufferPosition += totalLen
        ' End of the buffered audio in sample units: the block's timestamp plus its per-channel
        ' sample count.
        m_TempBufferTimestamp = s.Timestamp + s.SamplesPerChannel

        Dim pos As Integer
        pos = 0
        Dim [step] As Integer = (m_FixedSamplesPerChannel * m_Channels * BytesPerSample)

        'Sample Timestamp
        Dim ts As Long = m_TempBufferTimestamp - m_TempBufferPosition / (m_Channels * BytesPerSample)
        Dim res As Integer = 0

        ' Runs while at least one whole frame of step bytes lies beyond pos.
        While pos <= m_TempBufferPosition - [step]

            'We have enough samples collected to pass to the encoder
            'Convert to planar
            VCUtils.ConvertToPlanar(m_TempBuffer, pos / BytesPerSample, m_FixedBuffer, m_FixedSamplesPerChannel, m_Channels)

            'Set output pts
            m_Frame.PTS = ts

            'Copy to input buffer
            Marshal.Copy(m_FixedBuffer, 0, m_Frame.Data(0), m_FixedBuffer.Length)

            ' pos / BytesPerSample turns the byte offset into a float index. On the first nonzero result the
            ' loop stops without advancing pos, so that frame stays buffered.
            res = FF_EncodeFrame(m_Instance, FFStreamType.Audio, m_Frame)
            If res <> 0 Then
                Exit While
            End If

            ' The next frame's PTS follows on by one frame of samples.
            ts += m_FixedSamplesPerChannel
            pos += [step]

            ' Packets are drained after every submitted frame, so output is queued as soon as the
            ' encoder releases it.
            Call ReadAllSamples()
        End While

        'Move the extra samples at the start of the buffer
        m_TempBufferPosition -= pos

        ' The copy is skipped when nothing was consumed or nothing remains; Buffer.BlockCopy
        ' handles source and destination overlapping in the same array.
        If m_TempBufferPosition > 0 And pos > 0 Then
            Buffer.BlockCopy(m_TempBuffer, pos, m_TempBuffer, 0, m_TempBufferPosition)
        End If

        m_TempBufferTimestamp = ts

        ' False means the encoder refused a frame, and those bytes remain staged for the next
        ' call.
        If res = 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Reads packets until FF_ReadPacket returns nonzero, copying each into a new VCData stamped
    ''' with the packet's PTS.
    ''' </summary>
    Private Sub ReadAllSamples()

        Do
            Dim res As Integer
            Dim packet As New FFPacket

            res = FF_ReadPacket(m_Instance, FFStreamType.Audio, packet)
            If res <> 0 Then
                Exit Do
            End If

            Dim buffer As VCData
            buffer = Nothing

            If m_ADTS IsNot Nothing Then
                ' With ADTS, the header fills the first 7 bytes and the payload is copied in after
                ' it.
                buffer = New VCData((packet.Length + m_HeaderLength))
                m_ADTS.WriteHeader(buffer.Data, packet.Length)
                Marshal.Copy(packet.Buffer, buffer.Data, m_HeaderLength, packet.Length)
            Else
                buffer = New VCData(packet.Length)
                Marshal.Copy(packet.Buffer, buffer.Data, 0, packet.Length)
            End If

            buffer.Timestamp = packet.PTS
            SyncLock m_OutQueue
                m_OutQueue.Enqueue(buffer)
            End SyncLock
            ' The packet goes back to the native library only after its bytes are copied, so
            ' nothing keeps pointing into it.
            FF_ReturnPacket(m_Instance, packet)
        Loop

    End Sub

    Public Overrides Function ReadSamples() As VCData
        Dim res As VCData
        ' Count is rechecked under the lock before Dequeue; returns Nothing when no packet waits.
        If m_OutQueue.Count > 0 Then
            SyncLock m_OutQueue
                If m_OutQueue.Count > 0 Then
                    res = m_OutQueue.Dequeue
                    Return res
                End If
            End SyncLock
        End If
        Return Nothing

    End Function

End Class
