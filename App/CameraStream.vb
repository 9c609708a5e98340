Imports System.IO
Imports System.Runtime.InteropServices

''' <summary>
''' Records one slot of a replay session: each frame (through the codec stand-in) and each 10 ms
''' audio block go to the segment's data file, with an entry (time, offset, length) in the video or
''' audio index beside it; the indexes are shared in memory with the readers (TempFileTracker) and
''' handed to the channels, so a segment can be played while it is recorded. Frames are timed on
''' the session clock, on the frame grid; audio blocks 100000 ticks apart. FailedFrames and FailedBlocks
''' count frames and blocks lost to write errors, WriteError holds the error that stopped the stream,
''' Segment the segment written.
''' </summary>
Friend MustInherit Class CameraStream
    Implements IDisposable, RecordingStream

    Private Const AudioBlockTicks As Long = 100000

    Private ReadOnly m_Recorder As ReplayRecorder
    Private ReadOnly m_Index As SegmentIndex
    Private ReadOnly m_Slot As Integer
    Private ReadOnly m_HasVideo As Boolean
    Private ReadOnly m_FrameSize As Size
    Private ReadOnly m_InputFormat As SampleFormat
    Private ReadOnly m_Pitch As Integer
    Private ReadOnly m_FrameDuration As Long
    Private ReadOnly m_Delay As Long
    Private ReadOnly m_Lock As New LockObject
    Private m_Codec As IntPtr
    Private m_Data As FileStream
    Private m_VideoIndexFile As FileStream
    Private m_AudioIndexFile As FileStream
    Private m_VideoIndex As CachedSegment
    Private m_AudioIndex As CachedSegment
    Private m_Segment As SegmentInfo
    Private m_LastFrameTime As Long = -1
    Private m_LastFrame As Byte()
    Private m_NextAudioTime As Long = -1
    Private m_Recording As Boolean
    Private m_Disposed As Boolean

    Public FailedFrames As Long
    Public FailedBlocks As Long
    Public WriteError As Exception
    ''' <summary>
    ''' Set when frames stopped arriving in time: CheckStreamDiscontinuity restarts the stream, or
    ''' stops it where StopOnDiscontinuity is set.
    ''' </summary>
    Public Discontinuous As Boolean
    Public StopOnDiscontinuity As Boolean

    Protected Sub New(ByVal recorder As ReplayRecorder, ByVal index As SegmentIndex, ByVal slot As Integer, ByVal frameSize As Size, ByVal inputFormat As SampleFormat, ByVal pitch As Integer, ByVal frameDuration As Integer, ByVal delay As Integer)
        m_Recorder = recorder
        m_Index = index
        m_Slot = slot
        m_HasVideo = inputFormat IsNot Nothing
        m_FrameSize = frameSize
        m_InputFormat = inputFormat
        m_Pitch = pitch
        m_FrameDuration = Math.Max(1, frameDuration)
        m_Delay = delay
        If m_HasVideo Then m_Codec = qzzzzzo.CodecCreate(frameSize.Width, frameSize.Height)
    End Sub

    ''' <summary>
    ''' Frames and samples dropped because the source was too slow (TooSlow), too fast (TooFast) or
    ''' out of sync (OutOfSync, frames only).
    ''' </summary>
    Public ReadOnly FrameDrops As New DropStatistics
    Public ReadOnly SampleDrops As New DropStatistics

    Public ReadOnly Property Segment As SegmentInfo
        Get
            Return m_Segment
        End Get
    End Property

    Public ReadOnly Property PendingBuffers As Integer Implements RecordingStream.PendingBuffers
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property DroppedFrames As Long Implements RecordingStream.DroppedFrames
        Get
            Return FailedFrames + FrameDrops.TooSlow + FrameDrops.OutOfSync + FrameDrops.TooFast
        End Get
    End Property

    Public Sub StartRecording(ByVal startDate As Date, ByVal startTicks As Long)
        SyncLock m_Lock
            Me.CloseSegment()
            Discontinuous = False
            m_LastFrameTime = startTicks - m_FrameDuration
            m_NextAudioTime = -1
            Me.OpenSegment(startDate, startTicks)
            m_Recording = True
        End SyncLock
    End Sub

    Public Sub StopRecording()
        SyncLock m_Lock
            m_Recording = False
            Me.CloseSegment()
        End SyncLock
    End Sub

    Public Sub NewSegment(ByVal startDate As Date)
        SyncLock m_Lock
            If Not m_Recording Then Return
            Me.CloseSegment()
            Me.OpenSegment(startDate, m_Recorder.GetElapsedTicks())
        End SyncLock
    End Sub

    Private Sub OpenSegment(ByVal startDate As Date, ByVal startTicks As Long)
        m_Segment = m_Index.Add(m_Slot, startDate, startTicks, ".vmxr")
        m_Data = New FileStream(m_Segment.FilePath(), FileMode.Create, FileAccess.Write, FileShare.ReadWrite Or FileShare.Delete)
        m_VideoIndex = New CachedSegment(m_Segment.IndexPath(False))
        m_AudioIndex = New CachedSegment(m_Segment.IndexPath(True))
        ' Shared before its file exists: a reader that finds the file takes this index, not an
        ' empty copy loaded from the file that the writer never adds to.
        m_Recorder.TempFiles.Register(m_VideoIndex)
        m_Recorder.TempFiles.Register(m_AudioIndex)
        m_VideoIndexFile = New FileStream(m_VideoIndex.FilePath, FileMode.Create, FileAccess.Write, FileShare.ReadWrite Or FileShare.Delete)
        m_AudioIndexFile = New FileStream(m_AudioIndex.FilePath, FileMode.Create, FileAccess.Write, FileShare.ReadWrite Or FileShare.Delete)
        m_Recorder.ApplySampleTiming(m_Slot, m_VideoIndex)
        m_Recorder.ApplyAudioTiming(m_Slot, m_AudioIndex)
    End Sub

    Private Sub CloseSegment()
        For Each stream As FileStream In {m_Data, m_VideoIndexFile, m_AudioIndexFile}
            If stream IsNot Nothing Then stream.Dispose()
        Next
        m_Data = Nothing
        m_VideoIndexFile = Nothing
        m_AudioIndexFile = Nothing
        If m_VideoIndex IsNot Nothing Then m_Recorder.TempFiles.Release(m_VideoIndex)
        If m_AudioIndex IsNot Nothing Then m_Recorder.TempFiles.Release(m_AudioIndex)
        m_VideoIndex = Nothing
        m_AudioIndex = Nothing
    End Sub

    ''' <summary>
    ''' Records the frame at the next place of the frame grid at or after now (less the delay).
    ''' </summary>
    Public Sub WriteVideo(ByVal frame As FrameInfo)
        If Not m_HasVideo OrElse frame Is Nothing OrElse frame.Pointer = IntPtr.Zero Then Return
        Dim encoded As Byte() = Me.Encode(frame)
        If encoded Is Nothing Then Return
        SyncLock m_Lock
            If Not m_Recording Then Return
            Dim time As Long = ((m_Recorder.GetElapsedTicks() - m_Delay) \ m_FrameDuration) * m_FrameDuration
            If time <= m_LastFrameTime Then time = m_LastFrameTime + m_FrameDuration
            ' A frame a slot or more late: the slots between take the last frame again, so the index
            ' holds a frame at every frame duration, the steps the channels read it in.
            If m_LastFrame IsNot Nothing AndAlso time > m_LastFrameTime + m_FrameDuration Then Me.Advance(CInt((time - m_LastFrameTime) \ m_FrameDuration) - 1)
            m_LastFrame = encoded
            Me.Write(encoded, time, False)
        End SyncLock
    End Sub

    ''' <summary>
    ''' The source skipped frames: the last frame is recorded again for each.
    ''' </summary>
    Public Sub Advance(ByVal frames As Integer)
        SyncLock m_Lock
            If Not m_Recording OrElse m_LastFrame Is Nothing Then Return
            For i As Integer = 1 To frames
                Me.Write(m_LastFrame, m_LastFrameTime + m_FrameDuration, False)
            Next
            FrameDrops.TooSlow += frames
        End SyncLock
    End Sub

    Public Sub WriteAudio(ByVal audio As Block)
        If audio Is Nothing OrElse audio.Data Is Nothing Then Return
        SyncLock m_Lock
            If Not m_Recording Then Return
            If m_NextAudioTime < 0 Then m_NextAudioTime = ((m_Recorder.GetElapsedTicks() - m_Delay) \ AudioBlockTicks) * AudioBlockTicks
            Me.Write(audio.Data, m_NextAudioTime, True)
            m_NextAudioTime += AudioBlockTicks
        End SyncLock
    End Sub

    Private Sub Write(ByVal data As Byte(), ByVal time As Long, ByVal isAudio As Boolean)
        Try
            Dim offset As Long = m_Data.Position
            m_Data.Write(data, 0, data.Length)
            m_Data.Flush()
            Dim entry As New IndexEntry With {.Timestamp = time, .Offset = offset, .Length = data.Length}
            Dim indexFile As FileStream = If(isAudio, m_AudioIndexFile, m_VideoIndexFile)
            Dim bytes(IndexEntry.Size - 1) As Byte
            BitConverter.GetBytes(entry.Timestamp).CopyTo(bytes, 0)
            BitConverter.GetBytes(entry.Offset).CopyTo(bytes, 8)
            BitConverter.GetBytes(entry.Length).CopyTo(bytes, 16)
            indexFile.Write(bytes, 0, bytes.Length)
            indexFile.Flush()
            If isAudio Then
                m_AudioIndex.Append(entry)
            Else
                m_VideoIndex.Append(entry)
                m_LastFrameTime = time
            End If
        Catch ex As IOException
            If isAudio Then FailedBlocks += 1 Else FailedFrames += 1
            WriteError = ex
        End Try
    End Sub

    ''' <summary>
    ''' The frame as the codec stores it; 32-bit pictures are converted to UYVY first.
    ''' </summary>
    Private Function Encode(ByVal frame As FrameInfo) As Byte()
        If m_InputFormat.TextureFormat = SlimDX.Direct3D9.Format.UYVY Then Return qzzzzzo.CodecEncodeUYVY(m_Codec, frame.Pointer, m_Pitch)
        Dim width As Integer = m_FrameSize.Width
        Dim height As Integer = m_FrameSize.Height
        Dim row(m_Pitch - 1) As Byte
        Dim uyvy(width * 2 * height - 1) As Byte
        For y As Integer = 0 To height - 1
            Marshal.Copy(IntPtr.Add(frame.Pointer, y * m_Pitch), row, 0, Math.Min(m_Pitch, width * 4))
            For x As Integer = 0 To width - 2 Step 2
                CodecHelpers.ToUYVY(row, x * 4, uyvy, (y * width + x) * 2)
            Next
        Next
        Dim handle As GCHandle = GCHandle.Alloc(uyvy, GCHandleType.Pinned)
        Try
            Return qzzzzzo.CodecEncodeUYVY(m_Codec, handle.AddrOfPinnedObject(), width * 2)
        Finally
            handle.Free()
        End Try
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If m_Disposed Then Return
        m_Disposed = True
        Me.StopRecording()
        If m_Codec <> IntPtr.Zero Then qzzzzzo.CodecDestroy(m_Codec)
        m_Codec = IntPtr.Zero
    End Sub

End Class

''' <summary>
''' A slot of a VMXAVI session: frames through the codec, 32-bit float audio in four channels.
''' </summary>
Friend Class AviCameraStream
    Inherits CameraStream

    Public Sub New(ByVal recorder As ReplayRecorder, ByVal index As SegmentIndex, ByVal frameSize As Size, ByVal inputFormat As SampleFormat, ByVal pitch As Integer, ByVal frameDuration As Integer, ByVal order As calneRel.FieldOrder, ByVal bitrate As Integer, ByVal flag As Boolean, ByVal sampleRate As Integer, ByVal bitsPerSample As Integer, ByVal channels As Integer, ByVal isFloat As Boolean, ByVal slot As Integer, ByVal delay As Integer, ByVal extraFlag As Boolean)
        MyBase.New(recorder, index, slot, frameSize, inputFormat, pitch, frameDuration, delay)
    End Sub

    ''' <summary>
    ''' An audio-only slot (the master audio).
    ''' </summary>
    Public Sub New(ByVal recorder As ReplayRecorder, ByVal index As SegmentIndex, ByVal sampleRate As Integer, ByVal bitsPerSample As Integer, ByVal channels As Integer, ByVal isFloat As Boolean, ByVal slot As Integer, ByVal delay As Integer)
        MyBase.New(recorder, index, slot, Size.Empty, Nothing, 0, 400000, delay)
    End Sub

End Class

''' <summary>
''' A slot of an MPEG session: frames through the encoder (the codec stand-in here), 16-bit stereo
''' audio. EncoderHandle is the encoder handle the other slots share.
''' </summary>
Friend Class EncodedCameraStream
    Inherits CameraStream

    Public Shadows ReadOnly EncoderHandle As IntPtr

    Public Sub New(ByVal recorder As ReplayRecorder, ByVal index As SegmentIndex, ByVal frameSize As Size, ByVal inputFormat As SampleFormat, ByVal pitch As Integer, ByVal frameDuration As Integer, ByVal order As calneRel.FieldOrder, ByVal bitrate As Integer, ByVal flag As Boolean, ByVal sampleRate As Integer, ByVal bitsPerSample As Integer, ByVal channels As Integer, ByVal isFloat As Boolean, ByVal slot As Integer, ByVal delay As Integer, ByVal sharedHandle As IntPtr, ByVal extraFlag As Boolean)
        MyBase.New(recorder, index, slot, frameSize, inputFormat, pitch, frameDuration, delay)
        EncoderHandle = sharedHandle
    End Sub

    Public Sub New(ByVal recorder As ReplayRecorder, ByVal index As SegmentIndex, ByVal sampleRate As Integer, ByVal bitsPerSample As Integer, ByVal channels As Integer, ByVal isFloat As Boolean, ByVal slot As Integer, ByVal delay As Integer)
        MyBase.New(recorder, index, slot, Size.Empty, Nothing, 0, 400000, delay)
    End Sub

End Class

''' <summary>
''' Counts of dropped frames or samples: source too slow, out of sync, source too fast.
''' </summary>
Friend Class DropStatistics
    Public TooSlow As Long
    Public OutOfSync As Long
    Public TooFast As Long
End Class

''' <summary>
''' A stream whose writes wait in a queue (for the encoder); the stand-in writes at once, so none
''' wait.
''' </summary>
Friend Interface RecordingStream
    ReadOnly Property PendingBuffers As Integer
    ReadOnly Property DroppedFrames As Long
End Interface
