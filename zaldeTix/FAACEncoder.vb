' Encodes interleaved float PCM into AAC-LC through the native FAAC library, with ADTS framing
' when requested. The constructor opens FAAC and rewrites its configuration with a per-channel
' bitrate and a channel map for 4, 6 or 8 channels. It then sizes every buffer from the frame size
' FAAC reports. WriteSamples converts input to 16-bit values, fills a frame-sized byte buffer,
' encodes each full frame, and enqueues everything produced in one call as a single VCData.
' ReadSamples takes results off that queue under a lock from the consuming thread, and
' DisposeInternal closes the native handle.
Imports System.Runtime.InteropServices

Public Class FAACEncoder
    Inherits VCAudioEncoderBase

    Private m_SampleRate As Integer
    Private m_Channels As Integer
    Private m_BitRatePerChannel As Integer
    Private m_ADTS As Boolean
    Private m_Handle As IntPtr
    ''' <summary>
    ''' Total interleaved samples FAAC takes per frame, filled in by faacEncOpen; m_ReadBuffer holds
    ''' exactly this many 16-bit values.
    ''' </summary>
    Private m_InputSamples As Integer
    Private m_MaxOutputBytes As Integer
    Private m_OutputBuffer() As Byte
    Private m_ReadBuffer() As Byte
    ''' <summary>
    ''' Bytes already filled in m_ReadBuffer; a partial frame stays here between WriteSamples calls.
    ''' </summary>
    Private m_ReadBufferPos As Integer
    ''' <summary>
    ''' Long.MinValue marks that no input has arrived yet; the first WriteSamples stores its
    ''' timestamp here and every output timestamp is counted from it.
    ''' </summary>
    Private m_StartTimestamp As Long = Long.MinValue

    Private Const BYTES_PER_SAMPLE = 2
    Private m_TempBuffer() As Byte = {}

    ''' <summary>
    ''' Per-channel samples covered by frames already enqueued, added to m_StartTimestamp to stamp
    ''' the next output.
    ''' </summary>
    Private m_TotalSamples As Long = 0
    Private m_SampleDuration As Long = 0
    Private m_Duration As Long = 0

    Public Sub New(sampleRate As Integer, ch As Integer, br As Integer, adts As Boolean)

        If ch > 8 Then
            Throw New VCException("This encoder supports a maximum of 8 channels Of audio.")
        End If

        ' Scales the bitrate by sampleRate/44100 in 64-bit before dividing per channel: 128000 at
        ' 48000 Hz over 2 channels gives 139320 in total and 69660 per channel.
        Dim x As Int64 = br

        x *= sampleRate
        x = x / 44100

        m_BitRatePerChannel = CInt(x / ch)
        m_SampleRate = sampleRate
        m_Channels = ch
        m_ADTS = adts

        If adts Then
            m_ADTSWriter = New ADTSWriter(MPEG4AudioObjectType.AACLC, sampleRate, ch)
        End If

        ' faacEncOpen reports the frame size as total input samples and the worst-case output
        ' bytes per frame; both size the buffers below.
        m_Handle = libfaac.faacEncOpen(CUInt(m_SampleRate), CUInt(m_Channels), m_InputSamples, m_MaxOutputBytes)

        If m_Handle = IntPtr.Zero Then
            Throw New VCException("Could not create FAAC Encoder")
        End If

        Dim conf As New libfaac.faacEncConfiguration
        Dim p As IntPtr
        p = libfaac.faacEncGetCurrentConfiguration(m_Handle)
        ' The configuration is copied out of native memory and edited. It is then written back to
        ' the same pointer and applied by faacEncSetConfiguration, which returns 1 on success.
        conf = CType(Marshal.PtrToStructure(p, GetType(libfaac.faacEncConfiguration)), libfaac.faacEncConfiguration)

        ' Object type 2 is FAAC's low-complexity profile, matching the AACLC ADTS writer, and
        ' input format 1 is 16-bit PCM, matching the Short samples WriteSamples feeds in.
        conf.aacObjectType = 2
        conf.inputformat = 1
        conf.useTns = 0
        conf.useLfe = 0
        conf.allowMidside = 1

        ' Output format 1 makes FAAC emit ADTS frames, 0 raw AAC frames.
        If adts Then
            conf.outputformat = 1
        Else
            conf.outputformat = 0
        End If

        conf.bandwidth = 0
        conf.quantqual = 0
        conf.bitRate = CUInt(m_BitRatePerChannel)

        'Windows channel order
        '_SPEAKER_POSITIONS_ :
        'SPEAKER_FRONT_LEFT 0x00000001 // CH_LEFTFRONT 
        'SPEAKER_FRONT_RIGHT 0x00000002 // CH_RIGHTFRONT 
        'SPEAKER_FRONT_CENTER 0x00000004 // CH_CENTREFRONT 
        'SPEAKER_LOW_FREQUENCY 0x00000008 // CH_LFEFRONT 
        'SPEAKER_BACK_LEFT 0x00000010 // CH_LEFTREAR 
        'SPEAKER_BACK_RIGHT 0x00000020 // CH_RIGHTREAR 
        'SPEAKER_FRONT_LEFT_OF_CENTER 0x00000040 // CH_LEFTFRONTCENTER 
        'SPEAKER_FRONT_RIGHT_OF_CENTER 0x00000080  // CH_RIGHTFRONTCENTER 
        'SPEAKER_BACK_CENTER 0x00000100 // CH_REARCENTER 
        'SPEAKER_SIDE_LEFT 0x00000200 // CH_LEFTSURROUND 
        'SPEAKER_SIDE_RIGHT 0x00000400 // CH_RIGHTSURROUND 
        'SPEAKER_TOP_CENTER 0x00000800 // CH_TOPCENTRE 
        'SPEAKER_TOP_FRONT_LEFT 0x00001000 // CH_TOPFRONTLEFT
        'SPEAKER_TOP_FRONT_CENTER 0x00002000 // CH_TOPFRONTCENTRE 
        'SPEAKER_TOP_FRONT_RIGHT 0x00004000 // CH_TOPFRONTRIGHT 

        'AAC channel order
        'CH_LEFTFRONT 
        'CH_RIGHTFRONT 
        'CH_CENTREFRONT 
        'CH_LFEFRONT 
        'CH_LEFTREAR 
        'CH_RIGHTREAR
        'CH_REARCENTER     

        'CH_LEFTFRONTCENTER 
        'CH_RIGHTFRONTCENTER 
        'CH_LEFTSURROUND 
        'CH_RIGHTSURROUND 
        'CH_TOPFRONTLEFT
        'CH_TOPFRONTCENTRE 
        'CH_TOPFRONTRIGHT 
        'CH_TOPCENTRE 

        If ch = 4 Then
            ' Entry i names the input channel placed at AAC position i. With 6 channels, position
            ' 0 takes input 2 (C), positions 1 and 2 take L and R, and the LFE at input 3 moves to
            ' the end. Other channel counts keep the library's default map.
            conf.channel_map(0) = 2
            conf.channel_map(1) = 0
            conf.channel_map(2) = 1
            conf.channel_map(3) = 3
        ElseIf ch = 6 Then
            'L R C Ls Rs LFE = L C R Ls Rs LFE 
            conf.channel_map(0) = 2
            conf.channel_map(1) = 0
            conf.channel_map(2) = 1
            conf.channel_map(3) = 4
            conf.channel_map(4) = 5
            conf.channel_map(5) = 3
        ElseIf ch = 8 Then
            'L R C Ls Rs LFE Lrs Rrs = L C R Ls Rs LFE Lrs Rrs             0 1 2 3 4 5 6 7  Windows Order
            conf.channel_map(0) = 2             '2
            conf.channel_map(1) = 0             '0
            conf.channel_map(2) = 1             '1
            conf.channel_map(3) = 6             '6
            conf.channel_map(4) = 7             '7
            conf.channel_map(5) = 4             '4
            conf.channel_map(6) = 5             '5
            conf.channel_map(7) = 3             '3
        End If

        Call Marshal.StructureToPtr(conf, p, False)

        Dim res As Integer
        res = libfaac.faacEncSetConfiguration(m_Handle, p)

        If res <> 1 Then
            Throw New VCException("FAAC configuration is not supported")
        End If

        ReDim m_OutputBuffer(m_MaxOutputBytes - 1)

        ' One frame of 16-bit input: 6 channels with 6144 input samples gives 12288 bytes, and
        ' m_SampleDuration is then 1024 samples per channel.
        ReDim m_ReadBuffer(m_InputSamples * BYTES_PER_SAMPLE - 1)
        m_ReadBufferPos = 0

        m_SampleDuration = CLng(m_InputSamples / m_Channels)
        m_Duration = SamplesToTimestamp(m_SampleDuration)

        ' Starts at one frame and grows in WriteSamples when a call brings more samples.
        ReDim m_Temp16(m_InputSamples - 1)

        m_OutQueue = New Queue(Of VCData)
    End Sub

    ''' <summary>
    ''' Converts a per-channel sample count to 100-nanosecond units: 1024 samples at 48000 Hz gives
    ''' 213333.
    ''' </summary>
    Private Function SamplesToTimestamp(samples As Long) As Long
        samples *= 10000000
        samples = CLng(samples / m_SampleRate)
        Return samples
    End Function

    Private m_Temp16() As Short
    Private m_ADTSWriter As ADTSWriter

    Public Overrides Function WriteSamples(s As VCSample) As Boolean

        If m_StartTimestamp = Long.MinValue Then
            m_StartTimestamp = s.Timestamp
        End If

        ' Interleaved value count across all channels.
        Dim nSamples = s.SamplesPerChannel * s.Channels

        If m_Temp16.Length < nSamples Then
            ReDim m_Temp16(nSamples - 1)
        End If

        For i As Integer = 0 To nSamples - 1

            Dim f As Single = s.Samples(i)

            ' Values at or beyond ±1 are pinned to the Short limits; the rest scale by 32767 and
            ' round, so 0.5 becomes 16384.
            If f >= 1 Then
                m_Temp16(i) = Int16.MaxValue
            ElseIf f <= -1 Then
                m_Temp16(i) = Int16.MinValue
            Else
                m_Temp16(i) = CShort(f * Int16.MaxValue)
            End If

        Next

        Dim totalSamples As Long = 0

        Using ms As New IO.MemoryStream
            Dim n As Integer = 0
            Dim len As Integer = nSamples * BYTES_PER_SAMPLE

            ' n and len are byte counts into m_Temp16, since BlockCopy works in bytes. Each pass
            ' copies as much as still fits in the frame buffer. With 4096-byte frames, 3000 bytes
            ' buffered and 2048 new bytes, 1096 complete a frame and the other 952 start the next.
            While n < len
                Dim [rem] As Integer
                [rem] = m_ReadBuffer.Length - m_ReadBufferPos
                Dim remSize As Integer = len - n
                Dim cpSize As Integer = Math.Min([rem], remSize)
                Buffer.BlockCopy(m_Temp16, n, m_ReadBuffer, m_ReadBufferPos, cpSize)
                n += cpSize
                m_ReadBufferPos += cpSize

                ' A full frame is encoded and the position reset before more bytes are copied in.
                If m_ReadBufferPos >= m_ReadBuffer.Length Then
                    m_ReadBufferPos = 0

                    Dim bytesWritten As Integer
                    bytesWritten = libfaac.faacEncEncode(m_Handle, m_ReadBuffer, CUInt(m_InputSamples), m_OutputBuffer, CUInt(m_MaxOutputBytes))

                    ' A zero return produces no output and does not advance the sample count.
                    If bytesWritten > 0 Then

                        If m_ADTS Then
                            ' The length passed leaves out the 7-byte ADTS header at the front of
                            ' the frame.
                            m_ADTSWriter.WriteHeader(m_OutputBuffer, bytesWritten - 7)
                        End If

                        ms.Write(m_OutputBuffer, 0, bytesWritten)
                        totalSamples += m_SampleDuration

                    End If
                End If
            End While

            ' All frames encoded during one call go out as one VCData, stamped at the start
            ' timestamp plus the samples emitted before this call. Calls that complete no frame
            ' enqueue nothing.
            If ms.Length > 0 Then
                Dim buffer() As Byte
                buffer = ms.ToArray
                Dim data As New VCData
                data.Data = buffer
                data.DataLength = buffer.Length
                data.DataOffset = 0
                data.Timestamp = m_StartTimestamp + m_TotalSamples
                m_TotalSamples += totalSamples
                SyncLock m_OutQueue
                    m_OutQueue.Enqueue(data)
                End SyncLock
            End If
        End Using

        Return True
    End Function

    Private m_OutQueue As Queue(Of VCData)

    ''' <summary>
    ''' Called from the consuming thread. Count is checked again inside the lock, so a concurrent
    ''' dequeue cannot empty the queue between the test and Dequeue; returns Nothing when empty.
    ''' </summary>
    Public Overrides Function ReadSamples() As VCData
        Dim res As VCData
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

    Protected Overrides Sub DisposeInternal()
        ' The handle is zeroed after closing so a repeated dispose does not close it twice.
        If m_Handle <> IntPtr.Zero Then
            Call libfaac.faacEncClose(m_Handle)
            m_Handle = IntPtr.Zero
        End If
        MyBase.DisposeInternal()
    End Sub

End Class
