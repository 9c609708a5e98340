Imports System.Runtime.InteropServices
Imports System.Threading

''' <summary>
''' A camera of a replay session: an input of the input list, by its key (Id) and title (Name). IsEmpty
''' is set for an empty slot; SetSession binds it to the session's frame size.
''' </summary>
Friend Class CameraSource

    Public ReadOnly DeviceType As ReplayDeviceType
    Public ReadOnly Number As Integer
    Public Name As String = ""
    Public Id As String = ""

    Public Sub New(ByVal deviceType As ReplayDeviceType, ByVal number As Integer)
        Me.DeviceType = deviceType
        Me.Number = number
    End Sub

    ''' <summary>
    ''' The source saved as name and key; an empty one where the key is empty.
    ''' </summary>
    Public Shared Function Create(ByVal name As String, ByVal key As String) As CameraSource
        If String.IsNullOrEmpty(key) Then Return New CameraSource(ReplayDeviceType.None, 0)
        Return New CameraSource(ReplayDeviceType.Output, 0) With {.Name = If(name, ""), .Id = key}
    End Function

    Public Shared Function FromInput(ByVal input As CallPanelBase) As CameraSource
        Return New CameraSource(ReplayDeviceType.Output, input.Number) With {.Name = input.DisplayTitle, .Id = input.ID.ToString()}
    End Function

    Public ReadOnly Property IsEmpty As Boolean
        Get
            Return DeviceType = ReplayDeviceType.None OrElse String.IsNullOrEmpty(Id)
        End Get
    End Property

    ''' <summary>
    ''' The input this source records, while it is in the input list.
    ''' </summary>
    Public ReadOnly Property Input As CallPanelBase
        Get
            If Me.IsEmpty OrElse AppState.Channels Is Nothing Then Return Nothing
            Dim key As Guid
            If Guid.TryParse(Id, key) Then Return AppState.Channels.FindInput(key)
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property HasOwnTitle As Boolean
        Get
            Return Not String.IsNullOrEmpty(Name)
        End Get
    End Property

    Public ReadOnly Property DisplayTitle As String
        Get
            Return Name
        End Get
    End Property

    Friend Session As RecordingSession

    Public Sub SetSession(ByVal session As RecordingSession)
        Me.Session = session
    End Sub

    ''' <summary>
    ''' Writes the source into the first slot of the session that holds it, or the first empty one.
    ''' </summary>
    Public Sub ApplyTo(ByVal session As RecordingSession)
        If Me.IsEmpty Then Return
        For index As Integer = 0 To session.CameraCount - 1
            If session(index).SourceId = Id Then Return
        Next
        For index As Integer = 0 To session.CameraCount - 1
            If String.IsNullOrEmpty(session(index).SourceId) Then
                session(index).SourceName = Name
                session(index).SourceId = Id
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' Fills the combo with "None" and the inputs of the input list, and selects the one of id (or
    ''' the saved source where that input is gone).
    ''' </summary>
    Public Shared Sub SelectSource(ByVal combo As ComboBox, ByVal id As String, ByVal name As String)
        combo.Items.Clear()
        combo.Items.Add(New CameraSource(ReplayDeviceType.None, 0) With {.Name = "None"})
        combo.SelectedIndex = 0
        If AppState.Channels IsNot Nothing Then
            For Each input As CallPanelBase In AppState.Channels.Inputs
                combo.Items.Add(FromInput(input))
            Next
        End If
        If String.IsNullOrEmpty(id) Then Return
        For i As Integer = 0 To combo.Items.Count - 1
            If DirectCast(combo.Items(i), CameraSource).Id = id Then
                combo.SelectedIndex = i
                Return
            End If
        Next
        combo.SelectedIndex = combo.Items.Add(Create(name, id))
    End Sub

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        Dim other As CameraSource = TryCast(obj, CameraSource)
        If other Is Nothing Then Return False
        If Me.IsEmpty AndAlso other.IsEmpty Then Return False
        Return other.Id = Id
    End Function

    Public Overrides Function GetHashCode() As Integer
        Return If(Id, "").GetHashCode()
    End Function

    Public Overrides Function ToString() As String
        If Me.IsEmpty Then Return "None"
        Return Name
    End Function

End Class

''' <summary>
''' The live tap of one camera of a replay session: it configures the recorder's stream for the
''' slot (32-bit pictures of the session size) and, once started (StartAndGetTexture), takes the input's picture
''' every frame duration, scaled to the session size, to the recorder. StartAndGetTexture also gives the input's
''' texture for the live picture, GetShader the slot's shader.
''' </summary>
Friend Class ChannelOutput
    Implements IDisposable

    Private ReadOnly m_Recorder As ReplayRecorder
    Private ReadOnly m_Index As Integer
    Private ReadOnly m_Size As Size
    Private m_Thread As Thread
    Private m_Running As Boolean
    Private m_Frame As IntPtr
    Private m_Disposed As Boolean
    Private ReadOnly m_FrameLock As New LockObject

    Public ReadOnly Source As CameraSource

    Public Sub New(ByVal source As CameraSource, ByVal recorder As ReplayRecorder, ByVal index As Integer)
        Me.Source = source
        m_Recorder = recorder
        m_Index = index
        m_Size = recorder.Resolution
        m_Frame = Marshal.AllocHGlobal(m_Size.Width * m_Size.Height * 4)
        recorder.ConfigureCamera(index, New SampleFormat(SlimDX.Direct3D9.Format.A8R8G8B8), m_Size.Width * 4, False, 0, 0, 0, False, 0, False)
    End Sub

    Public ReadOnly Property IsActive As Boolean
        Get
            Return Source.Input IsNot Nothing
        End Get
    End Property

    ''' <summary>
    ''' Starts taking pictures (once) and gives the input's texture.
    ''' </summary>
    Public Function StartAndGetTexture() As calneRel.calneRelTexture
        If Not m_Running AndAlso Not m_Disposed Then
            m_Running = True
            m_Thread = New Thread(AddressOf Me.Capture) With {.IsBackground = True, .Name = "Replay camera " & (m_Index + 1)}
            m_Thread.Start()
        End If
        Dim input As CallPanelBase = Source.Input
        If input Is Nothing Then Return Nothing
        Return input.Texture
    End Function

    Public Sub StopCapture()
        m_Running = False
        If m_Thread IsNot Nothing AndAlso Thread.CurrentThread IsNot m_Thread Then m_Thread.Join(2000)
        m_Thread = Nothing
    End Sub

    Public Function GetShader() As VideoShader2
        Return m_Recorder.VideoShaders(Math.Min(m_Index, m_Recorder.VideoShaders.Length - 1))
    End Function

    Private Sub Capture()
        Dim interval As Long = m_Recorder.FrameDuration
        Dim clock As Stopwatch = Stopwatch.StartNew()
        Dim frames As Long = 0
        While m_Running
            Try
                Me.TakeFrame()
            Catch ex As Exception
                Logger.WriteLine("Replay.Camera", ex.ToString())
            End Try
            frames += 1
            Dim wait As Long = (frames * interval - clock.Elapsed.Ticks) \ TimeSpan.TicksPerMillisecond
            If wait > 0 Then Thread.Sleep(CInt(wait))
        End While
    End Sub

    Private Sub TakeFrame()
        Dim input As CallPanelBase = Source.Input
        If input Is Nothing OrElse input.Texture Is Nothing Then Return
        Dim texture As calneRel.calneRelTexture = input.Texture
        Dim width As Integer = texture.Width
        Dim height As Integer = texture.Height
        Dim pixels(width * height * 4 - 1) As Byte
        ' Read without the render host's lock: a frame the input is drawing meanwhile is taken as it
        ' stands, rather than holding up the render loop.
        Dim locked As SlimDX.DataRectangle = texture.PrimarySurface.LockRectangle(SlimDX.Direct3D9.LockFlags.None)
        Try
            For y As Integer = 0 To height - 1
                locked.Data.Position = y * locked.Pitch
                locked.Data.Read(pixels, y * width * 4, width * 4)
            Next
        Finally
            texture.PrimarySurface.UnlockRectangle()
        End Try
        Dim row(m_Size.Width * 4 - 1) As Byte
        SyncLock m_FrameLock
        If m_Frame = IntPtr.Zero Then Return
        For y As Integer = 0 To m_Size.Height - 1
            Dim sy As Integer = CInt(CLng(y) * height \ m_Size.Height)
            For x As Integer = 0 To m_Size.Width - 1
                Dim sx As Integer = CInt(CLng(x) * width \ m_Size.Width)
                System.Buffer.BlockCopy(pixels, (sy * width + sx) * 4, row, x * 4, 4)
            Next
            Marshal.Copy(row, 0, IntPtr.Add(m_Frame, y * row.Length), row.Length)
        Next
        Dim frame As New FrameInfo With {.Pointer = m_Frame, .ImageSize = m_Size, .Width = m_Size.Width, .Height = m_Size.Height, .Stride = m_Size.Width * 4, .DisplaySize = m_Size}
        m_Recorder.WriteVideoFrame(m_Index, frame)
        End SyncLock
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Disposed = True
        Me.StopCapture()
        SyncLock m_FrameLock
            If m_Frame <> IntPtr.Zero Then Marshal.FreeHGlobal(m_Frame)
            m_Frame = IntPtr.Zero
        End SyncLock
    End Sub

End Class
