' Reads compressed video frames from segment files and decodes them through a codec handle.
' BeginReadFrame reads one index entry's bytes into _buffer and queues a DecodeRequest. The
' queue's ItemCompleted handler decodes into either the full-size frame or the one-eighth preview
' frame and then signals _decodeDone. EndReadFrame waits on that signal before returning the
' frame. ReadSample returns the same raw bytes as a Block without decoding, and file and index
' switching run under the base class's _segmentLock.
Imports System.Runtime.InteropServices
Imports System.IO

Partial Class CodecSegmentReader
    Inherits SegmentReader

    ''' <summary>
    ''' One decode job. ByteCount is how many leading bytes of _buffer hold the frame, Timestamp is
    ''' copied onto the decoded frame, and IsPreview picks the preview decode into _previewFrame
    ''' over the full decode into _frame.
    ''' </summary>
    Private Class DecodeRequest
        Public ByteCount As Int32
        Public Timestamp As Int64
        Public IsPreview As Boolean
    End Class

    Private _codec As IntPtr


    Private _stream As FileStream
    ''' <summary>
    ''' The upper bound is 10 * 1024 * 1024, so the array holds 10,485,761 bytes. ReadBlock fills it
    ''' from offset 0 and the decode handler reads it back, so the next read must wait until
    ''' EndReadFrame has returned.
    ''' </summary>
    Private _buffer(10 * 1024 * 1024) As Byte

    Private _frame As FrameInfo
    Private _previewFrame As FrameInfo

    Private WithEvents m_ThreadQueue As AsyncLogWriter(Of DecodeRequest)
    ''' <summary>
    ''' Set by BeginReadFrame and cleared by EndReadFrame, so EndReadFrame waits on _decodeDone only
    ''' when a request was actually queued.
    ''' </summary>
    Private _decodePending As Boolean = False

    Private _frameReady As Boolean = False
    Private _previewReady As Boolean = False
    Private _decodeDone As Threading.AutoResetEvent

    Public Sub New(ByVal Channel As ReplayRecorder, ByVal Owner As SegmentIndex, ByVal segid As Int32, ByVal [ReadOnly] As Boolean)
        MyBase.New(Channel, Owner, segid, [ReadOnly])

        ' Read-only (preview-mode) readers create no codec, frames or queue; ReadSample and
        ' ReadSilence need none of them.
        If Not [ReadOnly] Then

            Dim ss As Size = Channel.Session.Format.FrameSize

            _codec = CodecHelpers.CreateCodec(ss, segid)

            _frame = NewFrame(ss)

            Dim ssU As Size = GetPreviewSize(ss)

            _previewFrame = NewFrame(ssU)

            StartQueue()
        End If

        EnsureSegment()

    End Sub

    Private Sub StartQueue()

        m_ThreadQueue = New AsyncLogWriter(Of DecodeRequest)()
        _decodeDone = New Threading.AutoResetEvent(False)
        m_ThreadQueue.Start()

    End Sub

    Private Sub OnDecodeRequest(ByVal sender As Object, ByVal args As LogWriteArgs(Of DecodeRequest)) Handles m_ThreadQueue.ItemCompleted

        Try

            ' Only _frameReady is cleared here; _previewReady stays set until EndReadFrame
            ' consumes it.
            _frameReady = False

            With args

                If Not .Handled Then
                    With .Item
                        ' Each codec call returns 0 on success. Any other value skips the
                        ' remaining steps, so this request sets no ready flag.
                        Dim t As Int32 = qzzzzzo.CodecLoadFrom_1(_codec, _buffer, .ByteCount)

                        If t = 0 Then
                            If .IsPreview Then
                                t = qzzzzzo.CodecDecodePreviewUYVY_1(_codec, _previewFrame.Pointer, _previewFrame.Height)

                                If t = 0 Then

                                    _previewFrame.Timestamp = .Timestamp
                                    _previewReady = True

                                End If
                            Else

                                t = qzzzzzo.CodecDecodeUYVY_1(_codec, _frame.Pointer, _frame.Height)

                                If t = 0 Then

                                    _frame.Timestamp = .Timestamp
                                    _frameReady = True

                                End If
                            End If
                        End If

                    End With
                End If

            End With

        Finally
            ' Signalled in Finally so that EndReadFrame's WaitOne returns even when the item was
            ' already handled, a codec call fails or an exception is thrown.
            _decodeDone.Set()
        End Try

    End Sub

    Private Function LoadPosition(ByVal pos As Int64) As Boolean

        SyncLock _segmentLock

            ' Finds the segment covering pos. A different file name switches both the stream and
            ' the cached index, while the same file only re-searches the index already held.
            Dim pb As SegmentInfo = _segmentIndex.FindAt(pos, _previewMode)

            If pb IsNot Nothing Then
                If Not pb.FileName = _activeFileName Then
                    Dim ate As String = Path.Combine(_owner.SessionFolder, pb.FileName)

                    ' A missing file returns False before anything is closed, leaving the current
                    ' stream and index in place.
                    If Not File.Exists(ate) Then
                        Return False
                    End If

                    If _stream IsNot Nothing Then
                        _stream.Close()
                    End If

                    _stream = New FileStream(ate, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 4096)

                    Dim ci As CachedSegment = _activeSegment
                    ' The new index handle is acquired before the old one is released, so
                    ' _activeSegment never refers to a released handle.
                    _activeSegment = _owner.TempFiles.Acquire(pb.IndexPath(_previewMode), _previewMode, True)

                    If ci IsNot Nothing Then
                        _owner.TempFiles.Release(ci)
                    End If

                    _activeFileName = pb.FileName
                    _currentSegment = pb
                End If

                If _activeSegment.Count = 0 Then
                    Return False
                End If

                ' A negative group means pos is not in this index; _activeIndex and
                ' _currentPosition then keep their old values.
                Dim id As Int32 = _activeSegment.FindGroup(pos)

                If id >= 0 Then
                    _activeIndex = id
                    _currentPosition = pos
                    Return True
                End If

                Return False

            End If

            Return False
        End SyncLock

    End Function

    Private Function EnsurePosition(ByVal pos As Int64) As Boolean

        If _activeIndex < 0 Or pos < 0 Then Return False

        ' Reloads only when there is no active index or _activeIndex runs past its entries. The
        ' state is checked again afterwards rather than trusting LoadPosition's result.
        If _activeSegment Is Nothing OrElse _activeSegment.Count <= _activeIndex Then
            LoadPosition(pos)
            If _activeSegment Is Nothing OrElse _activeSegment.Count <= _activeIndex Then Return False
        End If

        Return True

    End Function

    Private Function ReadBlock(ByVal pos As Int64, Optional ByVal reverse As Boolean = False) As Int32

        SyncLock _segmentLock

            If Not EnsurePosition(pos) Then Return 0

            ' If the entry at _activeIndex has a different timestamp, a fresh lookup repositions
            ' _activeIndex before reading.
            If _activeSegment.Entries(_activeIndex).Timestamp <> pos AndAlso Not LoadPosition(pos) Then Return 0

            If _activeSegment Is Nothing Then Return 0

            Dim rw As Int32 = _activeIndex

            Dim entries As IndexEntry() = _activeSegment.Entries
            Dim ali As Int32 = 0
            Dim sc As IndexEntry = entries(rw)
            ' Exactly one index entry is read into the start of _buffer; a short read logs both
            ' counts and returns 0.
            _currentPosition = sc.Timestamp
            _stream.Position() = sc.Offset
            Dim rb As Int32 = _stream.Read(_buffer, 0, sc.Length)
            If rb <> sc.Length Then
                Logger.WriteLine("LengthMismatch", rb & "," & sc.Length)
                Return 0
            End If

            ali += sc.Length
            rw += 1
            sc = entries(rw)

            ' rw now points past the entry just read, and reverse steps back two to the entry
            ' before it. Example: reading entry 5 leaves 6 forward or 4 in reverse, and reading
            ' entry 0 in reverse clamps -1 to 0.
            If reverse Then
                rw -= 2
                If rw < 0 Then rw = 0
            End If

            _activeIndex = rw

            Return ali

        End SyncLock

    End Function

    Protected Overrides Sub CloseSegmentInternal()

        If (_stream IsNot Nothing) Then
            _stream.Close()
        End If

        MyBase.CloseSegmentInternal()

    End Sub

    Public Overrides Function BeginReadFrame(ByVal pos As Int64, ByVal reverse As Boolean, ByVal preview As Boolean) As Boolean

        Dim bytes As Int32 = ReadBlock(pos, reverse)

        If bytes > 0 Then

            Dim bf As New DecodeRequest()

            bf.ByteCount = bytes
            bf.Timestamp = _currentPosition
            bf.IsPreview = preview

            ' Reset before queueing so a signal left by the previous decode cannot release
            ' EndReadFrame early.
            _decodeDone.Reset()

            _decodePending = True

            m_ThreadQueue.QueueItem(bf)

            Return True

        End If

        Return False

    End Function

    Public Overrides ReadOnly Property DecodeFormat As SampleFormat
        Get
            Return SampleFormat.VmxAvi
        End Get
    End Property

    Public Overrides Function EndReadFrame() As FrameInfo

        If _decodePending Then
            _decodePending = False

            _decodeDone.WaitOne()

            If _frameReady Then

                _frameReady = False

                ' The FrameInfo returned is the reader's own instance and is overwritten by the
                ' next decode into it. A full frame wins when both flags are set.
                Return _frame

            ElseIf _previewReady Then
                _previewReady = False
                Return _previewFrame
            End If

        End If

        Return Nothing

    End Function

    Public Overrides Function ReadSample(ByVal pos As Int64, ByVal reverse As Boolean) As Block

        Dim bytes As Int32 = ReadBlock(pos, reverse)

        If bytes > 0 Then

            Dim sample As New Block()

            sample.Timestamp = _currentPosition

            ReDim sample.Data(bytes - 1)
            System.Buffer.BlockCopy(_buffer, 0, sample.Data, 0, bytes)

            sample.Index = bytes
            sample.Stride = 32
            sample.Length = 48000
            sample.Level = 4

            Return sample

        End If

        Return Nothing

    End Function

    Public Overrides Function ReadSilence(ByVal pos As Int64) As Block
        _currentPosition = pos

        Dim sample As New Block()

        sample.Timestamp = pos
        ' The upper bound 7679 gives 7680 zero bytes. Index is set to that length, as ReadSample
        ' sets it to the byte count.
        ReDim sample.Data(7679)
        sample.Index = sample.Data.Length
        sample.Stride = 32
        sample.Length = 48000
        sample.Level = 4
        sample.IsKeyFrame = True

        Return sample
    End Function

    Protected Overrides Sub DisposeInternal(ByVal disposing As Boolean)

        ' The queue is disposed before the codec is destroyed, since its handler is the code that
        ' calls into the codec.
        If m_ThreadQueue IsNot Nothing Then
            m_ThreadQueue.Dispose()
            m_ThreadQueue = Nothing
        End If

        If _codec <> IntPtr.Zero Then
            qzzzzzo.CodecDestroy(_codec)
            _codec = IntPtr.Zero
        End If

        MyBase.DisposeInternal(disposing)

        _buffer = Nothing

        ' Pointers are zeroed after freeing so a repeated dispose does not free them twice.
        If _frame IsNot Nothing AndAlso _frame.Pointer <> IntPtr.Zero Then
            Marshal.FreeHGlobal(_frame.Pointer)
            _frame.Pointer = IntPtr.Zero
        End If

        If _previewFrame IsNot Nothing AndAlso _previewFrame.Pointer <> IntPtr.Zero Then
            Marshal.FreeHGlobal(_previewFrame.Pointer)
            _previewFrame.Pointer = IntPtr.Zero
        End If
    End Sub

    Public Shared Function GetPreviewSize(ByVal ss As Size) As Size
        ' Shifting right by 3 divides each side by 8 and drops any remainder: 1920 x 1080 gives
        ' 240 x 135.
        Dim ssU As New Size(ss.Width >> 3, ss.Height >> 3)
        Return ssU
    End Function

End Class
