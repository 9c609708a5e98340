Imports System.Runtime.InteropServices
Imports zaldeTix

''' <summary>
''' The type of AppState.Renderer: the program output as the SRT outputs take it, in the output
''' format (size, frame rate, sample rate, channels). Every output slot sends the program output,
''' so each index gives this renderer.
''' </summary>
Friend Class ProgramRenderer

    Public ReadOnly Size As Size
    Public ReadOnly FrameRate As Integer
    Public ReadOnly SampleRate As Integer
    Public ReadOnly Channels As Integer

    ''' <summary>
    ''' The program sound of the last second, interleaved, in a ring: the sample at time t (samples
    ''' per channel since the start) stands at t Mod SampleRate. m_SoundTime counts those written.
    ''' </summary>
    Private ReadOnly m_Sound As Single()
    Private m_SoundTime As Long

    Public Sub New(size As Size, frameRate As Integer, sampleRate As Integer, channels As Integer)
        Me.Size = size
        Me.FrameRate = frameRate
        Me.SampleRate = sampleRate
        Me.Channels = channels
        m_Sound = New Single(sampleRate * channels - 1) {}
    End Sub

    Default Public ReadOnly Property Item(index As Integer) As ProgramRenderer
        Get
            If index < 0 OrElse index >= StreamSettingsStore.StreamCount Then Return Nothing
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' Fills the frame's NV12 picture with the program output, scaled to the output size (BT.601
    ''' video levels); black while there is no picture.
    ''' </summary>
    Public Sub ReadFrame(frame As VCFrame)
        Dim buf As VCBuffer = frame.GetBuffer(0)
        Dim stride As Integer = frame.Info.GetBufferStride(0)
        Dim lumaLength As Integer = stride * Size.Height
        Dim picture(lumaLength * 3 \ 2 - 1) As Byte
        Dim source As Bitmap = ProgramPicture()
        If source Is Nothing Then
            For i As Integer = 0 To lumaLength - 1
                picture(i) = 16
            Next
            For i As Integer = lumaLength To picture.Length - 1
                picture(i) = 128
            Next
        Else
            Dim pixels() As Byte = ReadPixels(source)
            source.Dispose()
            Dim w As Integer = Size.Width
            For y As Integer = 0 To Size.Height - 1
                For x As Integer = 0 To w - 1
                    Dim p As Integer = (y * w + x) * 4
                    picture(y * stride + x) = CByte((66 * pixels(p + 2) + 129 * pixels(p + 1) + 25 * pixels(p) + 128) \ 256 + 16)
                Next
            Next
            ' One chroma pair for each 2x2 block, from its top left pixel.
            For y As Integer = 0 To Size.Height \ 2 - 1
                For x As Integer = 0 To w \ 2 - 1
                    Dim p As Integer = (y * 2 * w + x * 2) * 4
                    Dim c As Integer = lumaLength + y * stride + x * 2
                    picture(c) = CByte((-38 * pixels(p + 2) - 74 * pixels(p + 1) + 112 * pixels(p) + 128) \ 256 + 128)
                    picture(c + 1) = CByte((112 * pixels(p + 2) - 94 * pixels(p + 1) - 18 * pixels(p) + 128) \ 256 + 128)
                Next
            Next
        End If
        Marshal.Copy(picture, 0, buf.LockBuffer(), picture.Length)
        buf.UnlockBuffer()
        buf.SetCurrentLength(picture.Length)
    End Sub

    ''' <summary>
    ''' The picture on the output: the Active input's, once the inputs render one; Nothing until
    ''' then.
    ''' </summary>
    Private Function ProgramPicture() As Bitmap
        Dim channels As InputSwitcher = AppState.Channels
        If channels Is Nothing OrElse channels.Active Is Nothing Then Return Nothing
        Return channels.Active.GetPicture()
    End Function

    ''' <summary>
    ''' The picture drawn at the output size, as 32-bit BGRA rows without padding.
    ''' </summary>
    Private Function ReadPixels(source As Bitmap) As Byte()
        Using scaled As New Bitmap(Size.Width, Size.Height, Imaging.PixelFormat.Format32bppArgb)
            Using g As Graphics = Graphics.FromImage(scaled)
                g.DrawImage(source, 0, 0, Size.Width, Size.Height)
            End Using
            Dim data As Imaging.BitmapData = scaled.LockBits(New Rectangle(Point.Empty, Size), Imaging.ImageLockMode.ReadOnly, Imaging.PixelFormat.Format32bppArgb)
            Dim pixels(Size.Width * Size.Height * 4 - 1) As Byte
            For y As Integer = 0 To Size.Height - 1
                Marshal.Copy(IntPtr.Add(data.Scan0, y * data.Stride), pixels, y * Size.Width * 4, Size.Width * 4)
            Next
            scaled.UnlockBits(data)
            Return pixels
        End Using
    End Function

    ''' <summary>
    ''' Keeps the program sound that the render host's frame step reads: the Active input's.
    ''' </summary>
    Public Sub WriteSamples(samples As Single())
        SyncLock m_Sound
            For i As Integer = 0 To samples.Length - 1
                m_Sound(CInt((m_SoundTime * Channels + i) Mod m_Sound.Length)) = samples(i)
            Next
            m_SoundTime += samples.Length \ Channels
        End SyncLock
    End Sub

    ''' <summary>
    ''' The program audio for one frame's time, from position on (each output keeps its own, -1 at
    ''' its start); position then stands after it. An output that starts, falls a second behind or
    ''' would pass the sound written starts again two reads behind the last sample written.
    ''' </summary>
    Public Function ReadSamples(samplesPerChannel As Integer, ByRef position As Long) As VCSample
        Dim s As New VCSample(samplesPerChannel, Channels, SampleRate)
        SyncLock m_Sound
            If position < Math.Max(0, m_SoundTime - SampleRate) OrElse position > m_SoundTime - samplesPerChannel Then position = m_SoundTime - 2 * samplesPerChannel
            For i As Integer = 0 To s.Samples.Length - 1
                Dim t As Long = position * Channels + i
                If t >= 0 Then s.Samples(i) = m_Sound(CInt(t Mod m_Sound.Length))
            Next
            position += samplesPerChannel
        End SyncLock
        Return s
    End Function

End Class
