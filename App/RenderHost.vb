Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports SlimDX.Direct3D9

''' <summary>
''' The type of AppState.Host: the render host. It owns the Direct3D device and the output size,
''' and runs the render loop that calls each input's Render once a frame and hands the Preview
''' and Active inputs' new frames to the main window.
''' </summary>
Partial Friend Class RenderHost
    Implements IDisposable

    ''' <summary>
    ''' What the web remote is told of shortcut changes and live thumbnails.
    ''' </summary>
    Friend WebRemote As New WebRemoteState

    Private ReadOnly m_Direct3D As Direct3DEx
    Private ReadOnly m_Device As Device
    Private ReadOnly m_PresentParameters As PresentParameters
    Private ReadOnly m_FrameInterval As TimeSpan
    Private m_Thread As Threading.Thread
    Private m_Running As Boolean
    Private m_Lost As Boolean
    Private m_Target As Surface
    Private m_Frames As Long
    Private m_ActivePending As Integer
    Private m_PreviewPending As Integer
    Private m_Blocks As Long
    Private ReadOnly m_Levels As Single() = Enumerable.Range(0, 256).Select(Function(i) i / 255.0F).ToArray()

    ''' <summary>
    ''' Frames are rendered at frameRate into an output of outputSize.
    ''' </summary>
    Public Sub New(ByVal outputSize As Size, ByVal frameRate As Double)
        m_Direct3D = New Direct3DEx()
        m_PresentParameters = New PresentParameters With {.BackBufferWidth = outputSize.Width, .BackBufferHeight = outputSize.Height}
        m_Device = New Device(m_Direct3D, 0, DeviceType.Hardware, IntPtr.Zero, CreateFlags.HardwareVertexProcessing Or CreateFlags.Multithreaded Or CreateFlags.FpuPreserve, m_PresentParameters)
        m_FrameInterval = TimeSpan.FromSeconds(1 / frameRate)
    End Sub

    Public ReadOnly Property Device As Device
        Get
            Return m_Device
        End Get
    End Property

    ''' <summary>
    ''' The output format's size as BackBufferWidth and BackBufferHeight.
    ''' </summary>
    Public ReadOnly Property PresentParameters As PresentParameters
        Get
            Return m_PresentParameters
        End Get
    End Property

    ''' <summary>
    ''' Widescreen for an output of 16:9 or wider, Normal for a narrower one.
    ''' </summary>
    Public ReadOnly Property AspectRatio As calneRel.OutputAspectRatioType
        Get
            If m_PresentParameters.BackBufferWidth * 9 >= m_PresentParameters.BackBufferHeight * 16 Then Return calneRel.OutputAspectRatioType.Widescreen
            Return calneRel.OutputAspectRatioType.Normal
        End Get
    End Property

    ''' <summary>
    ''' Set once the host is disposed: the device can no longer be drawn with.
    ''' </summary>
    Public ReadOnly Property IsLost As Boolean
        Get
            Return m_Lost
        End Get
    End Property

    ''' <summary>
    ''' While set, the loop keeps running but calls no input's Render.
    ''' </summary>
    Public Property RenderPaused As Boolean

    ''' <summary>
    ''' A texture of the output size filled with one colour.
    ''' </summary>
    Public Function CreateColorTexture(ByVal colour As Color) As calneRelTexture
        Dim tex As New calneRelTexture(m_Device, m_PresentParameters.BackBufferWidth, m_PresentParameters.BackBufferHeight, 1, Usage.RenderTarget, Format.A8R8G8B8, Pool.Default)
        m_Device.ColorFill(tex.PrimarySurface, New SlimDX.Color4(colour))
        tex.IsColor = True
        Return tex
    End Function

    ''' <summary>
    ''' Writes text in white at the top left of the texture.
    ''' </summary>
    Public Sub DrawText(ByVal texture As calneRelTexture, ByVal text As String)
        Using bmp As Bitmap = texture.ToBitmap()
            Using g As Graphics = Graphics.FromImage(bmp)
                g.DrawString(text, SystemFonts.DefaultFont, Brushes.White, 4, 4)
            End Using
            Dim data As BitmapData = bmp.LockBits(New Rectangle(0, 0, bmp.Width, bmp.Height), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
            Try
                Dim row(bmp.Width * 4 - 1) As Byte
                Dim locked As SlimDX.DataRectangle = texture.PrimarySurface.LockRectangle(LockFlags.None)
                For y As Integer = 0 To bmp.Height - 1
                    Marshal.Copy(IntPtr.Add(data.Scan0, y * data.Stride), row, 0, row.Length)
                    locked.Data.Position = y * locked.Pitch
                    locked.Data.Write(row, 0, row.Length)
                Next
                texture.PrimarySurface.UnlockRectangle()
            Finally
                bmp.UnlockBits(data)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Opacity for each of the 256 draw levels: level 255 draws at full strength, 0 not at all.
    ''' </summary>
    Public Function DrawLevels() As Single()
        Return m_Levels
    End Function

    ''' <summary>
    ''' Opens surface as the target of the draws that follow, until CloseTarget.
    ''' </summary>
    Public Sub OpenTarget(ByVal surface As Surface)
        Threading.Monitor.Enter(Me)
        m_Target = surface
    End Sub

    Public Sub CloseTarget()
        m_Target = Nothing
        Threading.Monitor.Exit(Me)
    End Sub

    ''' <summary>
    ''' Blends the texture into the open target at the given opacity (times the texture's own
    ''' alpha), inside the device's viewport (all of the target while it is empty), placed by the
    ''' matrix as a unit quad: M11 and M22 scale it, M41 and M42 move it, in viewport halves.
    ''' The shader and chroma key take no part over memory buffers.
    ''' </summary>
    Public Sub DrawTexture(ByVal texture As calneRelTexture, ByVal opacity As Single, ByVal shader As Object, ByVal matrix As SlimDX.Matrix, ByVal key As Boolean)
        Dim target As Surface = m_Target
        If target Is Nothing OrElse texture Is Nothing OrElse opacity <= 0 Then Return
        Dim locked As SlimDX.DataRectangle = target.LockRectangle(LockFlags.None)
        Dim targetWidth As Integer = locked.Pitch \ 4
        Dim targetHeight As Integer = CInt(locked.Data.Length \ Math.Max(1, locked.Pitch))
        Dim view As Viewport = m_Device.Viewport
        If view.Width <= 0 OrElse view.Height <= 0 Then view = New Viewport(0, 0, targetWidth, targetHeight)
        Dim w As Integer = CInt(matrix.M11 * view.Width)
        Dim h As Integer = CInt(matrix.M22 * view.Height)
        Dim x0 As Integer = CInt(view.X + (1 + matrix.M41) * view.Width / 2 - w / 2)
        Dim y0 As Integer = CInt(view.Y + (1 - matrix.M42) * view.Height / 2 - h / 2)
        If w <= 0 OrElse h <= 0 Then target.UnlockRectangle() : Return
        ' Only the rows and columns the texture covers are read and written, one row at a time;
        ' each target column takes the source column at the same place (sourceX).
        Dim left As Integer = Math.Max(0, Math.Max(x0, view.X))
        Dim right As Integer = Math.Min(targetWidth, Math.Min(x0 + w, view.X + view.Width))
        If right <= left Then target.UnlockRectangle() : Return
        Dim sourceX(right - left - 1) As Integer
        For x As Integer = left To right - 1
            sourceX(x - left) = CInt((x - x0) * CLng(texture.Width) \ w) * 4
        Next
        Dim sourceLocked As SlimDX.DataRectangle = texture.PrimarySurface.LockRectangle(LockFlags.None)
        Dim src(texture.Width * 4 - 1) As Byte
        Dim dst((right - left) * 4 - 1) As Byte
        Dim srcPixels(texture.Width - 1) As Integer
        Dim dstPixels(right - left - 1) As Integer
        Dim lastRow As Integer = -1
        Dim opaque As Boolean
        For y As Integer = Math.Max(0, Math.Max(y0, view.Y)) To Math.Min(targetHeight, Math.Min(y0 + h, view.Y + view.Height)) - 1
            Dim sy As Integer = CInt((y - y0) * CLng(texture.Height) \ h)
            If sy <> lastRow Then
                sourceLocked.Data.Position = CLng(sy) * sourceLocked.Pitch
                sourceLocked.Data.Read(src, 0, src.Length)
                Buffer.BlockCopy(src, 0, srcPixels, 0, src.Length)
                lastRow = sy
                opaque = opacity >= 1
                For a As Integer = 3 To src.Length - 1 Step 4
                    If Not opaque Then Exit For
                    opaque = src(a) = 255
                Next
            End If
            locked.Data.Position = CLng(y) * locked.Pitch + left * 4
            If opaque Then
                ' At full opacity over an opaque row the blend gives the source pixels.
                For i As Integer = 0 To sourceX.Length - 1
                    dstPixels(i) = srcPixels(sourceX(i) \ 4)
                Next
                Buffer.BlockCopy(dstPixels, 0, dst, 0, dst.Length)
            Else
                locked.Data.Read(dst, 0, dst.Length)
                locked.Data.Position = CLng(y) * locked.Pitch + left * 4
                For i As Integer = 0 To sourceX.Length - 1
                    Dim s As Integer = sourceX(i)
                    Dim d As Integer = i * 4
                    Dim alpha As Single = opacity * src(s + 3) / 255.0F
                    For c As Integer = 0 To 2
                        dst(d + c) = CByte(src(s + c) * alpha + dst(d + c) * (1 - alpha))
                    Next
                    dst(d + 3) = CByte(Math.Min(255, src(s + 3) * opacity + dst(d + 3) * (1 - alpha)))
                Next
            End If
            locked.Data.Write(dst, 0, dst.Length)
        Next
        texture.PrimarySurface.UnlockRectangle()
        target.UnlockRectangle()
    End Sub

    Public Sub Start()
        If m_Running Then Return
        m_Running = True
        m_Thread = New Threading.Thread(AddressOf Me.RenderLoop) With {.IsBackground = True, .Name = "Render"}
        m_Thread.Start()
    End Sub

    Private Sub RenderLoop()
        Dim clock As Stopwatch = Stopwatch.StartNew()
        Dim frames As Long = 0
        While m_Running
            Me.RenderFrame()
            frames += 1
            Dim wait As TimeSpan = TimeSpan.FromTicks(m_FrameInterval.Ticks * frames) - clock.Elapsed
            If wait > TimeSpan.Zero Then Threading.Thread.Sleep(wait)
        End While
    End Sub

    ''' <summary>
    ''' One frame: each input renders, then the main window shows a new frame of the Preview or
    ''' Active input. An input that throws is skipped for this frame.
    ''' </summary>
    Public Sub RenderFrame()
        Dim channels As InputSwitcher = AppState.Channels
        If channels Is Nothing OrElse m_Lost Then Return
        Dim newActive As Boolean
        Dim newPreview As Boolean
        SyncLock Me
            If Not Me.RenderPaused Then
                For Each input As CallPanelBase In channels.Inputs
                    Try
                        input.Render()
                    Catch ex As Exception
                        Trace.WriteLine("Render " & input.OutputTitle & ": " & ex.Message)
                    End Try
                    If input.TakeFrame() Then
                        If input Is channels.Active Then newActive = True
                        If input Is channels.Preview Then newPreview = True
                    End If
                Next
            End If
        End SyncLock
        Me.ReadSound(channels)
        Dim form As frmmain = AppHost.MainForm
        If form Is Nothing OrElse Not form.IsHandleCreated Then Return
        Try
            ' A frame waiting to be shown takes the place of newer ones, so a slow window is not
            ' handed a frame for every frame rendered.
            If newActive AndAlso Threading.Interlocked.Exchange(m_ActivePending, 1) = 0 Then form.BeginInvoke(New MethodInvoker(Sub()
                                                                                                                                      m_ActivePending = 0
                                                                                                                                      form.UpdateActive()
                                                                                                                                  End Sub))
            If newPreview AndAlso Threading.Interlocked.Exchange(m_PreviewPending, 1) = 0 Then form.BeginInvoke(New MethodInvoker(Sub()
                                                                                                                                        m_PreviewPending = 0
                                                                                                                                        form.UpdatePreview()
                                                                                                                                    End Sub))
        Catch ex As InvalidOperationException
            ' The window closed between the check and the call.
        End Try
    End Sub

    ''' <summary>
    ''' The frame step's sound, in the whole 10 ms blocks due by the frame: each input's sound is
    ''' read, and the Active input's is the program sound (silence while none is Active), kept by
    ''' AppState.Renderer for the outputs and handed to the master sinks block by block.
    ''' </summary>
    Private Sub ReadSound(ByVal channels As InputSwitcher)
        Dim renderer As ProgramRenderer = AppState.Renderer
        Dim buffer As ProgramAudio = AppState.ProgramSound
        If renderer Is Nothing OrElse buffer Is Nothing Then Return
        m_Frames += 1
        Dim first As Long = m_Blocks
        m_Blocks = m_Frames * m_FrameInterval.Ticks \ 100000
        Dim blockLength As Integer = (renderer.SampleRate \ 100) * renderer.Channels
        Dim program(CInt(m_Blocks - first) * blockLength - 1) As Single
        For Each input As CallPanelBase In channels.Inputs
            Dim sound As Single() = input.ReadSamples(program.Length \ renderer.Channels, renderer.SampleRate, renderer.Channels)
            If input Is channels.Active AndAlso sound IsNot Nothing Then program = sound
        Next
        renderer.WriteSamples(program)
        Dim sinks As IDeviceResource() = buffer.Audio.Mixer.GetSinks(calneRel.AudioChannelType.Master).GetSinks()
        For block As Integer = 0 To CInt(m_Blocks - first) - 1
            Dim data(blockLength * 4 - 1) As Byte
            System.Buffer.BlockCopy(program, block * data.Length, data, 0, data.Length)
            For Each sink As IDeviceResource In sinks
                sink.UploadData(data, data.Length, (first + block) * 100000)
            Next
        Next
    End Sub

    ''' <summary>
    ''' The output's frame rate, for inputs whose source has none of its own.
    ''' </summary>
    Public ReadOnly Property Timing As RenderTiming
        Get
            Return New RenderTiming(m_FrameInterval)
        End Get
    End Property

    ''' <summary>
    ''' The audio configuration the inputs' audio is made for.
    ''' </summary>
    Public ReadOnly AudioSettings As New AudioConfig

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Running = False
        If m_Thread IsNot Nothing Then m_Thread.Join()
        SyncLock Me
            m_Lost = True
            m_Device.Dispose()
            m_Direct3D.Dispose()
        End SyncLock
    End Sub

    ''' <summary>
    ''' True while the output is faded to black.
    ''' </summary>
    Friend FadedToBlack As Boolean

    ''' <summary>
    ''' True while the output is being recorded.
    ''' </summary>
    Friend Recording As Boolean

    Public Function IsRecording() As Boolean
        Return Recording
    End Function
End Class

''' <summary>
''' Counts shortcut changes (MarkChanged), so a web remote can see that its button page is out of
''' date, and gives a shortcut's live thumbnail (GetThumbnail).
''' </summary>
Friend Class WebRemoteState

    Friend Version As Integer

    Friend Sub MarkChanged()
        Threading.Interlocked.Increment(Version)
    End Sub

    ''' <summary>
    ''' The JPEG thumbnail of the shortcut's input as it is now, or Nothing when the shortcut's
    ''' input has no picture.
    ''' </summary>
    Friend Function GetThumbnail(ByVal id As Guid) As Byte()
        Dim sc As calneRel.Shortcut = AppState.Bridge.FindById(id.ToString)
        Dim input As CallPanelBase = If(sc Is Nothing OrElse sc.Input Is Nothing, Nothing, sc.Input.GetInput(False))
        Using frame As Bitmap = If(input Is Nothing, Nothing, input.GetPicture())
            If frame Is Nothing Then Return Nothing
            Using thumb As New Bitmap(ShortcutManager.ThumbnailWidth, ShortcutManager.ThumbnailHeight), ms As New IO.MemoryStream
                Using g As Graphics = Graphics.FromImage(thumb)
                    g.DrawImage(frame, New Rectangle(0, 0, thumb.Width, thumb.Height))
                End Using
                thumb.Save(ms, ImageFormat.Jpeg)
                Return ms.ToArray
            End Using
        End Using
    End Function

End Class

''' <summary>
''' The render host's frame timing.
''' </summary>
Friend Class RenderTiming

    Private ReadOnly m_Interval As TimeSpan

    Public Sub New(ByVal interval As TimeSpan)
        m_Interval = interval
    End Sub

    Public Function GetFrameRate() As VideoFormatItem
        Return VideoFormatItem.FromInterval(m_Interval.Ticks, False)
    End Function

End Class
