Imports System.Runtime.InteropServices
Imports SlimDX.Direct3D9

''' <summary>
''' A replay channel's decoded-frame queue (ReplayChannel.Decoder): Enqueue queues the frames read for
''' the two angles (converted from UYVY to the 32-bit texture layout at once, since the readers
''' reuse their frame memory), ShowNext takes the next one into Texture (second angle into
''' Texture.ExtraTextures(0)) when it is owed or due at Rate, setting its FrameTime and CurrentLayout.
''' FreeCount is the number of free places, Count the number queued, Clear drops them all.
''' </summary>
Friend Class DecodedFrameQueue
    Implements IDisposable

    Private Class QueuedFrame
        Public Primary As Byte()
        Public Secondary As Byte()
        Public Layout As OverlayLayout
        Public Time As Long
    End Class

    Private ReadOnly m_Queue As New Queue(Of QueuedFrame)
    Private ReadOnly m_Capacity As Integer
    Private ReadOnly m_Size As Size
    Private ReadOnly m_Texture As calneRel.calneRelTexture
    Private m_Due As Single
    Private m_Layout As OverlayLayout
    Private m_Disposed As Boolean

    ''' <summary>
    ''' Recorded frames shown per output frame: the speed times the rate factor.
    ''' </summary>
    Public Rate As Single = 1
    ''' <summary>
    ''' The time of the frame in Texture.
    ''' </summary>
    Public FrameTime As Long
    ''' <summary>
    ''' Output frames per recorded frame at normal speed, for the rate factor.
    ''' </summary>
    Public ReadOnly OutputFramesPerFrame As Integer = 1

    Public Sub New(ByVal device As Device, ByVal size As Size, ByVal format As SampleFormat, ByVal rate As VideoFormatItem, ByVal width As Integer, ByVal outputRate As VideoFormatItem, ByVal bufferFrames As Integer, ByVal deinterlace As calneRel.DeinterlaceType, ByVal shader As VideoShader2, ByVal flag As Boolean, ByVal order As calneRel.FieldOrder, ByVal extraTextures As Integer, ByVal isCodec As Boolean)
        m_Size = size
        m_Capacity = Math.Max(1, bufferFrames)
        m_Texture = New calneRel.calneRelTexture(device, size.Width, size.Height, 1, Usage.RenderTarget, SlimDX.Direct3D9.Format.A8R8G8B8, Pool.Default)
        m_Texture.ExtraTextures = New vMixTexture(Math.Max(1, extraTextures - 1) - 1) {}
        For index As Integer = 0 To m_Texture.ExtraTextures.Length - 1
            m_Texture.ExtraTextures(index) = New calneRel.calneRelTexture(device, size.Width, size.Height, 1, Usage.RenderTarget, SlimDX.Direct3D9.Format.A8R8G8B8, Pool.Default)
        Next
        m_Layout = New OverlayLayout With {.Flags = -1, .OffsetX = -1}
    End Sub

    Public ReadOnly Property Texture As calneRel.calneRelTexture
        Get
            Return m_Texture
        End Get
    End Property

    Public ReadOnly Property Count As Integer
        Get
            SyncLock m_Queue
                Return m_Queue.Count
            End SyncLock
        End Get
    End Property

    Public ReadOnly Property BufferCount As Integer
        Get
            Return Me.Count
        End Get
    End Property

    Public ReadOnly Property FreeCount As Integer
        Get
            Return m_Capacity - Me.Count
        End Get
    End Property

    Public Sub Clear()
        SyncLock m_Queue
            m_Queue.Clear()
            m_Due = 0
        End SyncLock
    End Sub

    ''' <summary>
    ''' Queues the frame's pictures: Current for the first angle, Previous for the second. A frame
    ''' read where nothing is recorded takes its place too (ShowNext keeps the picture shown), so the
    ''' decoder thread waits once the places are full instead of reading on.
    ''' </summary>
    Public Sub Enqueue(ByVal frame As LastFrame, ByVal layout As OverlayLayout, ByVal reverse As Boolean)
        If frame Is Nothing Then Return
        Dim queued As New QueuedFrame With {.Layout = layout, .Time = frame.Time}
        queued.Primary = Me.ToPixels(frame.Current)
        queued.Secondary = If(frame.Previous Is frame.Current, queued.Primary, Me.ToPixels(frame.Previous))
        SyncLock m_Queue
            m_Queue.Enqueue(queued)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Whether the textures can be drawn.
    ''' </summary>
    Public Function CanDraw() As Boolean
        Return Not m_Disposed
    End Function

    ''' <summary>
    ''' Shows the next queued frame when owed, or when it is due at Rate; True when one was
    ''' shown.
    ''' </summary>
    Public Function ShowNext(ByVal owed As Boolean) As Boolean
        Dim frame As QueuedFrame = Nothing
        SyncLock m_Queue
            If m_Queue.Count = 0 Then Return False
            If Not owed Then
                m_Due += Rate
                If m_Due < 1 Then Return False
                m_Due -= 1
                ' At more than one frame per output frame, the frames in between are dropped.
                While m_Due >= 1 AndAlso m_Queue.Count > 1
                    m_Queue.Dequeue()
                    m_Due -= 1
                End While
            End If
            frame = m_Queue.Dequeue()
        End SyncLock
        If frame.Primary IsNot Nothing Then Me.Upload(m_Texture, frame.Primary)
        If frame.Secondary IsNot Nothing AndAlso m_Texture.ExtraTextures.Length > 0 Then Me.Upload(m_Texture.ExtraTextures(0), frame.Secondary)
        FrameTime = frame.Time
        m_Layout = frame.Layout
        Return True
    End Function

    Public Function CurrentLayout() As OverlayLayout
        Return m_Layout
    End Function

    ''' <summary>
    ''' The time of the frame shown.
    ''' </summary>
    Public Function GetFrameTime() As Long
        Return FrameTime
    End Function

    ''' <summary>
    ''' The frame's UYVY picture (Height is its row length in bytes) as 32-bit BGRA pixels of the
    ''' texture size.
    ''' </summary>
    Private Function ToPixels(ByVal frame As FrameInfo) As Byte()
        If frame Is Nothing OrElse frame.Pointer = IntPtr.Zero Then Return Nothing
        Dim width As Integer = Math.Min(m_Size.Width, frame.ImageSize.Width)
        Dim height As Integer = Math.Min(m_Size.Height, frame.ImageSize.Height)
        Dim pitch As Integer = frame.Height
        Dim row(pitch - 1) As Byte
        Dim pixels(m_Size.Width * m_Size.Height * 4 - 1) As Byte
        For y As Integer = 0 To height - 1
            Marshal.Copy(IntPtr.Add(frame.Pointer, y * pitch), row, 0, pitch)
            Dim d As Integer = y * m_Size.Width * 4
            For x As Integer = 0 To width - 2 Step 2
                Dim s As Integer = x * 2
                Dim u As Integer = row(s) - 128
                Dim v As Integer = row(s + 2) - 128
                CodecHelpers.PutPixel(pixels, d + x * 4, row(s + 1), u, v)
                CodecHelpers.PutPixel(pixels, d + x * 4 + 4, row(s + 3), u, v)
            Next
        Next
        Return pixels
    End Function

    Private Sub Upload(ByVal texture As calneRel.calneRelTexture, ByVal pixels As Byte())
        Dim locked As SlimDX.DataRectangle = texture.PrimarySurface.LockRectangle(LockFlags.None)
        Try
            Dim rowBytes As Integer = texture.Width * 4
            For y As Integer = 0 To texture.Height - 1
                locked.Data.Position = y * locked.Pitch
                locked.Data.Write(pixels, y * rowBytes, rowBytes)
            Next
        Finally
            texture.PrimarySurface.UnlockRectangle()
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If m_Disposed Then Return
        m_Disposed = True
        Me.Clear()
        For Each extra As calneRel.calneRelTexture In m_Texture.ExtraTextures
            AppHost.ReleaseAfterFrame(extra)
        Next
        AppHost.ReleaseAfterFrame(m_Texture)
    End Sub

End Class
