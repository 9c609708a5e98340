' Reads index entries grouped by timestamp from segment files, then either returns their bytes as
' a Block or feeds them to a Decoder to produce frames. ReadBlock gathers every entry that shares
' one timestamp into _buffer and moves _activeIndex to the next group, or to the previous group in
' reverse. BeginReadFrame copies that group into _sampleBuffer and decodes it, reading one more
' group when the decoder gives nothing back. EndReadFrame then takes the resulting picture, and
' _lastPosition and _decodedPosition track which group was fed last and which one the picture is
' stamped with.
Imports System.IO

Class PcmSegmentReader
    Inherits SegmentReader

    Private _stream As FileStream
    ''' <summary>
    ''' Holds one timestamp group; ReadBlock writes every entry that shares the timestamp back to
    ''' back from offset 0.
    ''' </summary>
    Private _buffer(10 * 1024 * 1024) As Byte
    Private _decoder As Decoder
    Private _sampleBuffer As SampleBuffer
    ''' <summary>
    ''' Stays at -1 until BeginReadFrame has fed a block, and FlushDecoder does nothing while it is
    ''' -1.
    ''' </summary>
    Private _lastPosition As Int64 = -1
    ''' <summary>
    ''' The timestamp stamped on the next picture from EndReadFrame. It trails the input by one
    ''' group when a decode returns a picture straight away.
    ''' </summary>
    Private _decodedPosition As Int64 = 0
    Private _bitsPerPixel As Int32


    Public Sub New(ByVal Channel As ReplayRecorder, ByVal Owner As SegmentIndex, ByVal segid As Int32, ByVal [ReadOnly] As Boolean, ByVal bpp As Int32, ByVal decoderPtr As IntPtr)
        MyBase.New(Channel, Owner, segid, [ReadOnly])
        _bitsPerPixel = bpp

        ' Read-only readers create no decoder or sample buffer, so DecoderHandle then returns
        ' IntPtr.Zero.
        If Not [ReadOnly] Then
            _decoder = New Decoder(decoderPtr)
            _sampleBuffer = New SampleBuffer(10 * 1024 * 1024)
        End If

        EnsureSegment()

    End Sub

    Public ReadOnly Property DecoderHandle As System.IntPtr
        Get
            If _decoder IsNot Nothing Then Return _decoder.Handle
            Return IntPtr.Zero
        End Get
    End Property


    Private Function LoadPosition(ByVal pos As Int64) As Boolean

        Dim id As Int32

        SyncLock _segmentLock

            Dim pa As SegmentInfo = _segmentIndex.FindAt(pos, _previewMode)

            If (pa IsNot Nothing) Then
                ' Only a change of file reopens the stream and swaps the cached index, and the new
                ' handle is acquired before the old one is released.
                If (pa.FileName <> _activeFileName) Then
                    Dim ate As String = Path.Combine(_owner.SessionFolder, pa.FileName)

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
                    _activeSegment = _owner.TempFiles.Acquire(pa.IndexPath(_previewMode), _previewMode, True)

                    If (ci IsNot Nothing) Then
                        _owner.TempFiles.Release(ci)
                    End If

                    _activeFileName = pa.FileName
                    _currentSegment = pa
                End If

                id = _activeSegment.FindGroup(pos)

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

    Protected Overrides Sub CloseSegmentInternal()

        If (_stream IsNot Nothing) Then
            _stream.Close()
        End If

        MyBase.CloseSegmentInternal()

    End Sub

    Private Function EnsurePosition(ByVal pos As Int64) As Boolean

        If _activeIndex < 0 Or pos < 0 Then Return False

        If _activeSegment Is Nothing OrElse _activeSegment.Count <= _activeIndex Then
            LoadPosition(pos)
            If _activeSegment Is Nothing OrElse _activeSegment.Count <= _activeIndex Then Return False
        End If

        Return True

    End Function

    Private Function ReadBlock(ByVal pos As Int64, Optional ByVal rev As Boolean = False) As Int32

        SyncLock _segmentLock

            If Not EnsurePosition(pos) Then Return 0

            ' A timestamp mismatch at _activeIndex triggers a fresh lookup before the group is
            ' read.
            If _activeSegment.Entries(_activeIndex).Timestamp <> pos AndAlso Not LoadPosition(pos) Then Return 0

            If _activeSegment Is Nothing Then Return 0

            Dim rw As Int32 = _activeIndex

            Dim entries As IndexEntry() = _activeSegment.Entries
            Dim ali As Int32 = 0
            Dim sc As IndexEntry = entries(rw)

            _currentPosition = sc.Timestamp

            ' Reads consecutive entries while their timestamp equals the first one's, appending
            ' each at offset ali. Example: entries 3, 4 and 5 stamped T, followed by entry 6
            ' stamped U, are read back to back and leave rw at 6.
            Do Until sc.Timestamp <> _currentPosition
                _stream.Position() = sc.Offset
                Dim rb As Int32 = _stream.Read(_buffer, ali, sc.Length)
                ' A short read is logged, but the loop still advances by the indexed length, so
                ' ali counts indexed bytes rather than bytes read.
                If rb <> sc.Length Then
                    Logger.WriteLine("LengthMismatch", rb & "," & sc.Length)
                End If
                ali += sc.Length
                rw += 1
                sc = entries(rw)
            Loop

            ' _activeIndex still marks the start of the group just read, and the walk moves to the
            ' first entry of the group before it. Example: with the group read at 6, entries 3 to
            ' 5 stamped U and entry 2 stamped otherwise, rw ends at 3. With _activeIndex 1, rw
            ' becomes 0 directly, and with _activeIndex 0 this branch is skipped and rw stays
            ' after the group.
            If rev AndAlso _activeIndex > 0 Then
                rw = _activeIndex - 1
                If rw > 0 Then
                    sc = entries(rw)
                    Dim cat As Int64 = sc.Timestamp
                    While sc.Timestamp = cat
                        rw -= 1
                        ' Stepping past index 0 stops the walk, so index 0 then starts the
                        ' group.
                        If rw < 0 Then Exit While
                        sc = entries(rw)
                    End While
                    rw += 1
                End If
            End If

            _activeIndex = rw

            Return ali
        End SyncLock

    End Function

    Public Overrides Function ReadSample(ByVal pos As Int64, ByVal reverse As Boolean) As Block

        Dim bytes As Int32 = ReadBlock(pos, reverse)

        If bytes > 0 Then

            Dim sample As New Block()

            sample.Timestamp = _currentPosition

            sample.Data = CodecHelpers.CopyFirst(_buffer, bytes)

            sample.Index = bytes
            sample.Stride = 16
            sample.Length = 48000
            sample.Level = 2

            Return sample

        End If

        Return Nothing

    End Function

    Public Overrides Function ReadSilence(ByVal pos As Int64) As Block
        _currentPosition = pos
        Dim sample As New Block()

        sample.Timestamp = pos
        ' The upper bound 1919 gives 1920 zero bytes. Index is set to that length, as ReadSample
        ' sets it to the byte count.
        ReDim sample.Data(1919)
        sample.Index = sample.Data.Length
        sample.Stride = 16
        sample.Length = 48000
        sample.Level = 2
        sample.IsKeyFrame = True

        Return sample
    End Function

    Private Sub FlushDecoder()
        ' Skipped in preview mode and before any block has been fed. The sample buffer already
        ' holds the new block here, and any picture the decode makes available is taken with
        ' TakePicture and not kept.
        If Not _previewMode AndAlso _lastPosition >= 0 Then
            Dim m As DecodeResult = _decoder.Decode(_sampleBuffer)
            If Not m.IsEmpty Then
                m = _decoder.TakePicture()
            End If
        End If
    End Sub

    ''' <summary>
    ''' When pos repeats the last position, it moves one _seekStep in the playback direction. Any
    ''' other pos flushes the decoder after the block is queued. Returns True only when the last
    ''' decode call reports m.IsEmpty as False.
    ''' </summary>
    Public Overrides Function BeginReadFrame(ByVal pos As Long, ByVal reverse As Boolean, ByVal preview As Boolean) As Boolean


        Dim concat As Boolean = False
        ' Example: with _seekStep 40 and _lastPosition 400, a forward call for pos 400 reads 440
        ' and a reverse call reads 360.
        If _lastPosition = pos Then
            If reverse Then
                pos -= _seekStep
            Else
                pos += _seekStep
            End If
        Else
            concat = True
        End If

        Dim read As Int32 = ReadBlock(pos, reverse)

        If read > 0 Then
            _sampleBuffer.CopyFrom(_buffer, read)

            If (concat) Then
                FlushDecoder()
            End If

            '1' buffer is required, but don't dequeue until decoding completed.
            '2' decode may take longer than input pump
            '   -> next decode request can be issued before previous decode completed
            'decode input buffer
            Dim m As DecodeResult = _decoder.Decode(_sampleBuffer)

            ' On an empty result, the group just fed becomes _decodedPosition. The group one
            ' _seekStep further is then read and decoded, and its position becomes _lastPosition.
            If m.IsEmpty Then
                _decodedPosition = _currentPosition

                If reverse Then
                    read = ReadBlock(_currentPosition - _seekStep)
                Else
                    read = ReadBlock(_currentPosition + _seekStep)
                End If

                If read > 0 Then
                    _sampleBuffer.CopyFrom(_buffer, read)

                    _lastPosition = _currentPosition

                    m = _decoder.Decode(_sampleBuffer)

                Else
                    Return False
                End If
            Else
                ' A picture here belongs to the group fed before. Example: with _lastPosition T0,
                ' feeding T1 gives a picture stamped T0, and T1 becomes _lastPosition.
                _decodedPosition = _lastPosition
                _lastPosition = _currentPosition
            End If

            If m.IsEmpty Then
                Return False
            End If

            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Returns Nothing when the decoder reports outb.IsEmpty. Field order maps 1 to progressive, 2 to
    ''' upper first, and anything else to lower first.
    ''' </summary>
    Public Overrides Function EndReadFrame() As FrameInfo

        ' Takes one picture from the decoder. The Timestamp comes from _decodedPosition set by
        ' BeginReadFrame, not from the picture.
        Dim outb As DecodeResult = _decoder.TakePicture()

        If Not outb.IsEmpty Then

            Dim sl As New FrameInfo()
            sl.Timestamp = _decodedPosition
            sl.Pointer = outb.Picture.Pointer
            sl.Width = outb.Picture.Width
            sl.Height = outb.Picture.Stride
            sl.ImageSize = outb.Picture.Area.Size
            sl.ActiveRect = outb.Picture.Area
            sl.ClipRect = outb.Picture.Area
            sl.Stride = DecodeFormat.TextureFormat

            If outb.Picture.FieldOrder = 1 Then

                sl.FieldOrder = calneRel.FieldOrder.Progressive

            ElseIf outb.Picture.FieldOrder = 2 Then

                sl.FieldOrder = calneRel.FieldOrder.UpperFieldFirst

            Else

                sl.FieldOrder = calneRel.FieldOrder.LowerFieldFirst

            End If

            sl.DisplaySize = outb.Picture.DisplaySize

            Return sl

        End If

        Return Nothing

    End Function

    Protected Overrides Sub DisposeInternal(ByVal disposing As Boolean)

        ' The decoder and sample buffer are released before the stream, and the base then releases
        ' the cached index handles.
        If _decoder IsNot Nothing Then
            _decoder.Dispose()
            _decoder = Nothing
        End If

        If _sampleBuffer IsNot Nothing Then
            _sampleBuffer.Dispose()
            _sampleBuffer = Nothing
        End If

        If _stream IsNot Nothing Then
            _stream.Dispose()
            _stream = Nothing
        End If

        MyBase.DisposeInternal(disposing)

        _buffer = Nothing
    End Sub

    Public Overrides ReadOnly Property DecodeFormat As SampleFormat
        Get
            Return SampleFormat.Mpeg
        End Get
    End Property

End Class
