''' <summary>
''' An input's source in the audio engine, on one audio channel. The input writes its samples
''' through Caller; the engine keeps the last second of them in the format set last, until
''' ReadSamples takes them, and SampleTime counts the samples (per channel) written since the
''' format was set.
''' </summary>
Friend Class vMixAudioEngineInputSource

    Private ReadOnly m_ChannelType As AudioChannelType
    Private ReadOnly m_Name As String
    Private ReadOnly m_SampleRate As Integer
    Private ReadOnly m_Queue As New Queue(Of Byte())
    Private m_Format As AudioFormat
    Private m_QueuedBytes As Integer
    Private m_Offset As Integer
    Private m_Playing As Boolean
    Private m_SampleTime As Long

    ''' <summary>
    ''' sampleRate is the engine's rate; the samples keep the rate of their format.
    ''' </summary>
    Public Sub New(ByVal channelType As AudioChannelType, ByVal name As String, ByVal sampleRate As Integer)
        m_ChannelType = channelType
        m_Name = name
        m_SampleRate = sampleRate
    End Sub

    ''' <summary>
    ''' The side the input writes through: the source itself.
    ''' </summary>
    Public ReadOnly Property Caller As vMixAudioEngineInputSource
        Get
            Return Me
        End Get
    End Property

    Public ReadOnly Property SampleTime As Long
        Get
            Return Threading.Interlocked.Read(m_SampleTime)
        End Get
    End Property

    ''' <summary>
    ''' Samples kept from before the new format are dropped, and SampleTime starts again at 0.
    ''' </summary>
    Public Sub SetFormat(ByVal format As AudioFormat)
        SyncLock m_Queue
            m_Format = format
            m_Queue.Clear()
            m_QueuedBytes = 0
            m_Offset = 0
            Threading.Interlocked.Exchange(m_SampleTime, 0)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Keeps length bytes of data, which start at sampleTime of clock; clock's SampleTime then
    ''' stands after them. Samples older than a second are dropped. Nothing is kept before a
    ''' format is set.
    ''' </summary>
    Public Sub WriteSamples(ByVal data As Byte(), ByVal length As Integer, ByVal clock As vMixAudioEngineInputSource, ByVal sampleTime As Long)
        SyncLock m_Queue
            Dim format As AudioFormat = m_Format
            If format Is Nothing OrElse format.BlockAlign <= 0 OrElse length <= 0 Then Return
            Dim block(length - 1) As Byte
            System.Buffer.BlockCopy(data, 0, block, 0, length)
            m_Queue.Enqueue(block)
            m_QueuedBytes += length
            While m_QueuedBytes - (m_Queue.Peek().Length - m_Offset) >= format.SampleRate * format.BlockAlign
                m_QueuedBytes -= m_Queue.Dequeue().Length - m_Offset
                m_Offset = 0
            End While
            If clock IsNot Nothing Then Threading.Interlocked.Exchange(clock.m_SampleTime, sampleTime + length \ format.BlockAlign)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Takes the kept samples, oldest first, for count samples per channel at sampleRate and
    ''' channels (the output's): each output sample is the kept sample at or before its time, each
    ''' channel the same channel or the last one kept. What is not there yet is silence; Nothing
    ''' before a format is set. The samples are 32-bit floats, as the inputs write them.
    ''' </summary>
    Public Function ReadSamples(ByVal count As Integer, ByVal sampleRate As Integer, ByVal channels As Integer) As Single()
        Dim format As AudioFormat
        Dim kept() As Single
        SyncLock m_Queue
            format = m_Format
            If format Is Nothing Then Return Nothing
            ReDim kept(CInt(CLng(count) * format.SampleRate \ sampleRate) * format.Channels - 1)
            Dim taken As Integer = 0
            While taken < kept.Length * 4 AndAlso m_Queue.Count > 0
                Dim block As Byte() = m_Queue.Peek()
                Dim length As Integer = Math.Min(block.Length - m_Offset, kept.Length * 4 - taken)
                System.Buffer.BlockCopy(block, m_Offset, kept, taken, length)
                taken += length
                m_Offset += length
                m_QueuedBytes -= length
                If m_Offset = block.Length Then
                    m_Queue.Dequeue()
                    m_Offset = 0
                End If
            End While
        End SyncLock
        Dim samples(count * channels - 1) As Single
        For i As Integer = 0 To count - 1
            Dim source As Integer = CInt(CLng(i) * format.SampleRate \ sampleRate) * format.Channels
            For c As Integer = 0 To channels - 1
                samples(i * channels + c) = kept(source + Math.Min(c, format.Channels - 1))
            Next
        Next
        Return samples
    End Function

    ''' <summary>
    ''' The engine plays the source from now on.
    ''' </summary>
    Public Sub Play()
        m_Playing = True
    End Sub

End Class
