Imports System.IO

''' <summary>
''' Reads a music file (WAV: 16-bit PCM or 32-bit float) and converts it (ConvertTo) to an audio format:
''' its sample rate (linear interpolation), channel count (the file's channels repeated or cut)
''' and sample type.
''' </summary>
Friend Class AudioFileReader
    Implements IDisposable

    ''' <summary>
    ''' One array of samples per channel, each scaled to the range -1 to 1; it stays Nothing when
    ''' the file has no data chunk, and the constructor then throws.
    ''' </summary>
    Private ReadOnly m_Samples As Single()()
    Private ReadOnly m_SampleRate As Integer

    ''' <summary>
    ''' Walks the RIFF chunks in file order, so the fmt chunk must come before data, whose reading
    ''' uses the channels and bits taken from fmt.
    ''' </summary>
    Public Sub New(ByVal fileName As String)
        Using reader As New BinaryReader(File.OpenRead(fileName))
            If New String(reader.ReadChars(4)) <> "RIFF" Then Throw New calneRel.Replay.ReplayException("Music file is not a WAV file")
            reader.ReadInt32()
            If New String(reader.ReadChars(4)) <> "WAVE" Then Throw New calneRel.Replay.ReplayException("Music file is not a WAV file")
            Dim formatTag As Integer = 0
            Dim channels As Integer = 0
            Dim bits As Integer = 0
            ' A chunk header needs 8 bytes (id and size), so a shorter tail ends the walk.
            While reader.BaseStream.Position + 8 <= reader.BaseStream.Length
                Dim id As String = New String(reader.ReadChars(4))
                Dim size As Integer = reader.ReadInt32()
                If id = "fmt " Then
                    formatTag = reader.ReadInt16()
                    channels = reader.ReadInt16()
                    m_SampleRate = reader.ReadInt32()
                    reader.ReadInt32()
                    reader.ReadInt16()
                    bits = reader.ReadInt16()
                    ' Skips whatever the fmt chunk holds past the 16 bytes read above.
                    reader.ReadBytes(size - 16)
                ElseIf id = "data" Then
                    Dim bytesPerSample As Integer = bits \ 8
                    If channels <= 0 OrElse (bits <> 16 AndAlso bits <> 32) Then Throw New calneRel.Replay.ReplayException("Unsupported music file format")
                    ' Whole frames in the chunk: 9600 bytes of 16-bit stereo give 9600 \ 4 = 2400
                    ' frames.
                    Dim frames As Integer = size \ (bytesPerSample * channels)
                    m_Samples = Enumerable.Range(0, channels).Select(Function(c) New Single(frames - 1) {}).ToArray()
                    For i As Integer = 0 To frames - 1
                        For c As Integer = 0 To channels - 1
                            ' 16-bit samples are divided by 32768; 32-bit ones are read as floats
                            ' when formatTag is 3, else as integers divided by 2^31.
                            If bits = 16 Then m_Samples(c)(i) = reader.ReadInt16() / 32768.0F Else m_Samples(c)(i) = If(formatTag = 3, reader.ReadSingle(), reader.ReadInt32() / 2147483648.0F)
                        Next
                    Next
                    Exit While
                Else
                    ' Skips an unknown chunk and its pad byte, since chunks of odd size are padded
                    ' to an even length.
                    reader.ReadBytes(size + (size And 1))
                End If
            End While
        End Using
        If m_Samples Is Nothing Then Throw New calneRel.Replay.ReplayException("Music file has no audio")
    End Sub

    ''' <summary>
    ''' The whole file in the format, interleaved.
    ''' </summary>
    Public Function ConvertTo(ByVal format As AudioFormat) As MemoryStream
        Dim result As New MemoryStream()
        Dim writer As New BinaryWriter(result)
        Dim sourceFrames As Integer = m_Samples(0).Length
        ' Output frames scale with the rate ratio: 44100 source frames at 44100 Hz become 48000 at
        ' 48 kHz.
        Dim frames As Long = CLng(sourceFrames) * format.SampleRate \ Math.Max(1, m_SampleRate)
        For i As Long = 0 To frames - 1
            ' Output frame 1 at 44100 to 48000 lands at 0.91875, so index 0 and fraction 0.91875
            ' mix source frames 0 and 1.
            Dim position As Double = i * m_SampleRate / format.SampleRate
            Dim index As Integer = CInt(Math.Floor(position))
            Dim fraction As Single = CSng(position - index)
            For c As Integer = 0 To format.Channels - 1
                ' A mono file fills both stereo channels; channels beyond the format's count are
                ' dropped.
                Dim channel As Single() = m_Samples(c Mod m_Samples.Length)
                Dim value As Single = channel(Math.Min(index, sourceFrames - 1))
                ' The last source frame has no neighbour, so it is held.
                If index + 1 < sourceFrames Then value += (channel(index + 1) - value) * fraction
                ' Clamping keeps value * 32767 within the Short range.
                value = Math.Max(-1.0F, Math.Min(1.0F, value))
                If format.SampleType = calneRel.AudioStreamSampleType.Float Then writer.Write(value) Else writer.Write(CShort(Math.Round(value * 32767)))
            Next
        Next
        writer.Flush()
        result.Position = 0
        Return result
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

End Class
