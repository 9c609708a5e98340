' Shortens audio media samples in place to work off a pending latency held in milliseconds, one
' buffer at a time. Conform takes a window at the buffer's tail spanning twice the remaining
' latency. For 16-bit or 32-bit samples it crossfades the window's first half into its second half
' and writes a half-length result; other widths simply truncate. The removed duration is
' subtracted from Latency, so calls on successive buffers drain it toward zero, while Dropped and
' Resampled count which path each buffer took.
Namespace calneRel
Public Class AudioLatency
    Private m_delayms As Integer
    Private m_dropped As Integer
    Private m_resampled As Integer
    Private m_format As DirectShowLib.WaveFormatEx

    Private m_BytesPerSample As Integer = 0

    Public Sub New(ByVal format As DirectShowLib.WaveFormatEx)
        m_format = format
        ' Bits per sample divided by eight; only results of 2 or 4 reach the crossfade path in
        ' Conform, and 4 is read there as 32-bit float.
        m_BytesPerSample = m_format.wBitsPerSample / 8
    End Sub

    ''' <summary>
    ''' Milliseconds still to remove; Conform lowers it after each buffer it shortens and does
    ''' nothing while it is zero or negative.
    ''' </summary>
    Public Property Latency() As Integer
        Get
            Return m_delayms
        End Get
        Set(ByVal value As Integer)
            m_delayms = value
        End Set
    End Property

    Public ReadOnly Property Dropped() As Integer
        Get
            Return m_dropped
        End Get
    End Property

    Public ReadOnly Property Resampled() As Integer
        Get
            Return m_resampled
        End Get
    End Property

    ''' <summary>
    ''' Resample to delay the audio, can sound bad
    ''' </summary>
    Public Sub Conform(ByVal sample As DirectShowLib.IMediaSample)
        If m_delayms > 0 Then
            Dim pbuf As IntPtr = IntPtr.Zero
            If sample.GetPointer(pbuf) = 0 Then
                Dim presize As Int32 = sample.GetActualDataLength()
                Dim cblen As Int32 = presize / m_format.nBlockAlign
                Dim delaybytes As Int64 = m_delayms * 2
                ' Window length in frames covers twice the latency: at 48000 Hz with 10 ms
                ' pending, 20*48000/1000 = 960 frames, capped at the buffer's frame count.
                Dim samples As Int32 = delaybytes * m_format.nSamplesPerSec / 1000
                If samples > cblen Then
                    samples = cblen
                End If
                ' An even count lets the window split into two equal halves.
                If samples Mod 2 <> 0 Then samples -= 1
                Dim cond As Int32 = cblen - samples

                If m_BytesPerSample = 2 Or m_BytesPerSample = 4 Then
                    Dim offset As Int32 = 0
                    If cond > 0 Then
                        ' Points at the start of the window, the last samples frames of the
                        ' buffer.
                        offset = cond * m_format.nBlockAlign
                        pbuf = IntPtr.Add(pbuf, offset)
                    End If

                    Dim outcondidx As Int32 = 0

                    Dim cumsamples As Int32 = samples / 2
                    If m_BytesPerSample = 2 Then

                        Dim delayvals(cumsamples * m_format.nChannels - 1) As Int16
                        Dim modval(samples * m_format.nChannels - 1) As Int16
                        System.Runtime.InteropServices.Marshal.Copy(pbuf, modval, 0, modval.Length)
                        For cursample = 0 To cumsamples - 1
                            For chan = 0 To m_format.nChannels - 1
                                ' Linear crossfade: each output value mixes the first-half value,
                                ' weighted down from 1, with the matching second-half value
                                ' delayvals.Length further on, weighted up from 0.
                                delayvals(outcondidx) = modval(outcondidx) * (1 - cursample / cumsamples) + _
                                                    modval(outcondidx + delayvals.Length) * (cursample / cumsamples)
                                outcondidx += 1
                            Next
                        Next

                        System.Runtime.InteropServices.Marshal.Copy(delayvals, 0, pbuf, delayvals.Length)
                        ' Data now ends after the half-length window, so in the example 480
                        ' frames, 10 ms, are removed.
                        presize = offset + delayvals.Length * m_BytesPerSample
                    Else
                        Dim delayvals(cumsamples * m_format.nChannels - 1) As Single
                        Dim modval(samples * m_format.nChannels - 1) As Single
                        System.Runtime.InteropServices.Marshal.Copy(pbuf, modval, 0, modval.Length)
                        For cursample = 0 To cumsamples - 1
                            For chan = 0 To m_format.nChannels - 1
                                delayvals(outcondidx) = modval(outcondidx) * (1 - cursample / cumsamples) + _
                                                    modval(outcondidx + delayvals.Length) * (cursample / cumsamples)
                                outcondidx += 1
                            Next
                        Next
                        System.Runtime.InteropServices.Marshal.Copy(delayvals, 0, pbuf, delayvals.Length)
                        presize = offset + delayvals.Length * m_BytesPerSample
                    End If
                    sample.SetActualDataLength(presize)
                    m_resampled += 1
                Else
                    ' Other sample sizes drop the second half of the window instead of fading it.
                    sample.SetActualDataLength((cond + samples \ 2) * m_format.nBlockAlign)
                    m_dropped += 1
                End If

                ' Subtracts half the window's duration: 960*1000/48000/2 = 10 ms, clearing the
                ' example; a capped window removes only part.
                m_delayms -= (((samples * 1000) / m_format.nSamplesPerSec) / 2)
            End If
        End If
    End Sub

End Class
End Namespace
