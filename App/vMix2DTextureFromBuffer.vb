Imports System.Runtime.InteropServices
Imports SlimDX.Direct3D9

''' <summary>
''' A texture an input fills from decoded frames. NV12 pictures in system memory
''' (SetNextSysMemFrame) are converted to the texture's BGRA pixels (BT.601 video levels) while the
''' caller still holds them; decoder surfaces (SetNextFrame) are kept until drawn and then handed
''' back. The frame waiting is put in the texture when the input renders (Present); one that is
''' replaced before that counts as dropped.
''' </summary>
Friend Class vMix2DTextureFromBuffer
    Implements IDisposable

    Private ReadOnly m_Host As RenderHost
    Private ReadOnly m_FrameRate As VideoFormatItem
    Private ReadOnly m_Size As Size
    Private ReadOnly m_MediaType As Guid
    Private ReadOnly m_Texture As FrameTexture
    Private ReadOnly m_Lock As New Object
    Private m_Pixels As Byte()
    Private m_NextPixels As Byte()
    Private m_NextFrame As vMixD3D9Frame
    Private m_Frames As Long
    Private m_Dropped As Long
    Private m_Disposed As Boolean

    ''' <summary>
    ''' Frames of size (the shown part), pitch bytes a row of luma. The deinterlacing and shader take
    ''' no part over memory buffers.
    ''' </summary>
    Public Sub New(ByVal host As RenderHost, ByVal frameRate As VideoFormatItem, ByVal size As Size, ByVal deinterlace As calneRel.DeinterlaceType, ByVal shader As Object, ByVal mediaType As Guid, ByVal pitch As Integer)
        m_Host = host
        m_FrameRate = frameRate
        m_Size = size
        m_MediaType = mediaType
        m_Texture = New FrameTexture(New calneRelTexture(host.Device, size.Width, size.Height, 1, Usage.RenderTarget, Format.A8R8G8B8, Pool.Default), New FrameBuffer(size, pitch))
    End Sub

    Public ReadOnly Property Texture As FrameTexture
        Get
            Return m_Texture
        End Get
    End Property

    Public ReadOnly Property Width As Integer
        Get
            Return m_Size.Width
        End Get
    End Property

    Public ReadOnly Property Height As Integer
        Get
            Return m_Size.Height
        End Get
    End Property

    Public ReadOnly Property Pitch As Integer
        Get
            Return m_Texture.Buffer.Pitch
        End Get
    End Property

    ''' <summary>
    ''' Bits a pixel of the frames: 12 for NV12, 32 for BGRA surfaces.
    ''' </summary>
    Public ReadOnly Property Depth As Integer
        Get
            If m_MediaType = SampleFormat.NV12 Then Return 12
            Return 32
        End Get
    End Property

    ''' <summary>
    ''' "64x36 25.00 fps, 120 frames, 2 dropped".
    ''' </summary>
    Public ReadOnly Property StatusText As String
        Get
            Return m_Size.Width & "x" & m_Size.Height & " " & m_FrameRate.ToString() & " fps, " & Threading.Interlocked.Read(m_Frames) & " frames, " & Threading.Interlocked.Read(m_Dropped) & " dropped"
        End Get
    End Property

    ''' <summary>
    ''' Drops the frame waiting and starts the counts again.
    ''' </summary>
    Public Sub Reset()
        SyncLock m_Lock
            m_NextPixels = Nothing
            ReleaseNextFrame()
            m_Frames = 0
            m_Dropped = 0
        End SyncLock
    End Sub

    ''' <summary>
    ''' Converts the NV12 picture at buffer, shown from startTime to endTime (100 ns units); it is
    ''' shown when the input next renders.
    ''' </summary>
    Public Sub SetNextSysMemFrame(ByVal buffer As IntPtr, ByVal startTime As Long, ByVal endTime As Long)
        Dim pixels As Byte() = Threading.Interlocked.Exchange(m_Pixels, Nothing)
        If pixels Is Nothing Then pixels = New Byte(m_Size.Width * m_Size.Height * 4 - 1) {}
        m_Texture.Buffer.ConvertNV12(buffer, pixels, m_Texture.SourceRectangle, m_Texture.TargetRectangle, m_Size.Width)
        SyncLock m_Lock
            If m_Disposed Then Return
            If m_NextPixels IsNot Nothing OrElse m_NextFrame IsNot Nothing Then m_Dropped += 1
            ReleaseNextFrame()
            m_Pixels = m_NextPixels
            m_NextPixels = pixels
        End SyncLock
    End Sub

    ''' <summary>
    ''' Keeps the decoder surface until it is drawn; it goes back to its owner then.
    ''' </summary>
    Public Sub SetNextFrame(ByVal frame As vMixD3D9Frame)
        SyncLock m_Lock
            If m_Disposed Then
                frame.Release()
                Return
            End If
            If m_NextPixels IsNot Nothing OrElse m_NextFrame IsNot Nothing Then m_Dropped += 1
            ReleaseNextFrame()
            m_NextPixels = Nothing
            m_NextFrame = frame
        End SyncLock
    End Sub

    Private Sub ReleaseNextFrame()
        If m_NextFrame IsNot Nothing Then m_NextFrame.Release()
        m_NextFrame = Nothing
    End Sub

    ''' <summary>
    ''' Puts the frame waiting in the texture; False when none was waiting. Called by the render
    ''' loop, with the render host locked.
    ''' </summary>
    Public Function Present() As Boolean
        Dim pixels As Byte()
        Dim frame As vMixD3D9Frame
        SyncLock m_Lock
            If m_Disposed Then Return False
            pixels = m_NextPixels
            frame = m_NextFrame
            m_NextPixels = Nothing
            m_NextFrame = Nothing
        End SyncLock
        Dim target As Surface = m_Texture.GPUTexture.PrimarySurface
        If pixels IsNot Nothing Then
            Dim locked As SlimDX.DataRectangle = target.LockRectangle(LockFlags.None)
            locked.Data.Position = 0
            locked.Data.Write(pixels, 0, CInt(Math.Min(pixels.Length, locked.Data.Length)))
            target.UnlockRectangle()
            Threading.Interlocked.CompareExchange(m_Pixels, pixels, Nothing)
        ElseIf frame IsNot Nothing Then
            m_Host.Device.StretchRectangle(frame.Surface, m_Texture.SourceRectangle, target, m_Texture.TargetRectangle, TextureFilter.Linear)
            frame.Release()
        Else
            Return False
        End If
        Threading.Interlocked.Increment(m_Frames)
        Return True
    End Function

    ''' <summary>
    ''' The texture goes with the buffer; a surface still waiting goes back to its owner.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        SyncLock m_Lock
            If m_Disposed Then Return
            m_Disposed = True
            m_NextPixels = Nothing
            ReleaseNextFrame()
        End SyncLock
        m_Texture.GPUTexture.Dispose()
    End Sub

    ''' <summary>
    ''' The texture the frames are shown in, and the part of the frame (source) drawn into which
    ''' part of it (target); both are the whole frame until SetRectangles.
    ''' </summary>
    Public Class FrameTexture

        Private ReadOnly m_GPUTexture As calneRelTexture
        Private ReadOnly m_Buffer As FrameBuffer

        Friend SourceRectangle As Rectangle
        Friend TargetRectangle As Rectangle

        Friend Sub New(ByVal texture As calneRelTexture, ByVal buffer As FrameBuffer)
            m_GPUTexture = texture
            m_Buffer = buffer
            SourceRectangle = texture.Rectangle
            TargetRectangle = texture.Rectangle
        End Sub

        Public ReadOnly Property GPUTexture As calneRelTexture
            Get
                Return m_GPUTexture
            End Get
        End Property

        Public ReadOnly Property Buffer As FrameBuffer
            Get
                Return m_Buffer
            End Get
        End Property

        Public Sub SetRectangles(ByVal source As Rectangle, ByVal target As Rectangle)
            SourceRectangle = source
            TargetRectangle = target
        End Sub

    End Class

    ''' <summary>
    ''' The layout of the NV12 frames in memory: pitch bytes a row, the chroma plane after the rows
    ''' of luma shown and WidthOffset bytes more (the rows the decoder allocated beyond them).
    ''' </summary>
    Public Class FrameBuffer

        Private ReadOnly m_Size As Size
        Private ReadOnly m_Pitch As Integer
        Private m_WidthOffset As Integer

        Friend Sub New(ByVal size As Size, ByVal pitch As Integer)
            m_Size = size
            m_Pitch = pitch
        End Sub

        Public ReadOnly Property Pitch As Integer
            Get
                Return m_Pitch
            End Get
        End Property

        Public Sub SetWidthOffset(ByVal offset As Integer)
            m_WidthOffset = offset
        End Sub

        ''' <summary>
        ''' Writes the source part of the NV12 picture at buffer into the target part of pixels
        ''' (BGRA, width pixels a row), one pixel for one pixel, as far as both reach.
        ''' </summary>
        Friend Sub ConvertNV12(ByVal buffer As IntPtr, ByVal pixels As Byte(), ByVal source As Rectangle, ByVal target As Rectangle, ByVal width As Integer)
            Dim chroma As Long = CLng(m_Pitch) * m_Size.Height + m_WidthOffset
            Dim columns As Integer = Math.Min(source.Width, target.Width)
            Dim rows As Integer = Math.Min(source.Height, target.Height)
            If columns <= 0 OrElse rows <= 0 Then Return
            Dim luma(columns - 1) As Byte
            Dim uv(columns + 1) As Byte
            Dim uvStart As Integer = source.X And Not 1
            Dim uvLength As Integer = Math.Min(uv.Length, m_Pitch - uvStart)
            For y As Integer = 0 To rows - 1
                Dim ty As Integer = target.Y + y
                If ty < 0 OrElse (ty + 1) * width * 4 > pixels.Length Then Continue For
                Dim sy As Integer = source.Y + y
                Marshal.Copy(New IntPtr(buffer.ToInt64() + CLng(sy) * m_Pitch + source.X), luma, 0, columns)
                Marshal.Copy(New IntPtr(buffer.ToInt64() + chroma + CLng(sy \ 2) * m_Pitch + uvStart), uv, 0, uvLength)
                For x As Integer = 0 To columns - 1
                    Dim tx As Integer = target.X + x
                    If tx < 0 OrElse tx >= width Then Continue For
                    Dim c As Integer = 298 * (luma(x) - 16)
                    Dim u As Integer = (source.X + x) - uvStart
                    u = u And Not 1
                    Dim d As Integer = uv(u) - 128
                    Dim e As Integer = uv(u + 1) - 128
                    Dim p As Integer = (ty * width + tx) * 4
                    pixels(p) = Clip((c + 516 * d + 128) >> 8)
                    pixels(p + 1) = Clip((c - 100 * d - 208 * e + 128) >> 8)
                    pixels(p + 2) = Clip((c + 409 * e + 128) >> 8)
                    pixels(p + 3) = 255
                Next
            Next
        End Sub

        Private Shared Function Clip(ByVal value As Integer) As Byte
            If value < 0 Then Return 0
            If value > 255 Then Return 255
            Return CByte(value)
        End Function

    End Class

End Class
