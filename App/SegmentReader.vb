' Keeps the lookup state shared by the segment readers under _segmentLock: the segment index, the
' cached index handle, the active entry and the position. Index handles come from
' _owner.TempFiles, and each Acquire is matched by a Release when a reader switches files, in
' CloseSegmentInternal, or in DisposeInternal. Positions map to wall-clock time through the
' segment's Start and StartDate.
Imports System.IO

Friend MustInherit Class SegmentReader
    Inherits DisposableBase

    Protected _segmentLock As New LockObject
    Protected _segmentIndex As SegmentIndex
    Protected _currentSegment As SegmentInfo
    Protected _currentPosition As Int64 = 0

    ''' <summary>
    ''' _ownedSegment is released on dispose only when _ownsSegment is True, which EnsureSegment
    ''' sets for a handle it acquired itself.
    ''' </summary>
    Protected _ownedSegment As CachedSegment
    Protected _ownsSegment As Boolean
    Protected _activeSegment As CachedSegment
    Protected _activeFileName As String
    Protected _activeIndex As Int32
    Protected _previewMode As Boolean

    Protected _owner As ReplayRecorder
    Protected _seekStep As Int32

    Public MustOverride Function ReadSample(ByVal pos As Int64, ByVal reverse As Boolean) As Block
    Public MustOverride Function BeginReadFrame(ByVal pos As Int64, ByVal reverse As Boolean, ByVal preview As Boolean) As Boolean
    Public MustOverride Function EndReadFrame() As FrameInfo
    Public MustOverride Function ReadSilence(ByVal pos As Int64) As Block
    Public MustOverride ReadOnly Property DecodeFormat As SampleFormat

    Public Sub New(ByVal Channel As ReplayRecorder, ByVal Owner As SegmentIndex, ByVal segid As Int32, ByVal [ReadOnly] As Boolean)
        MyBase.New()
        _segmentIndex = Owner

        _owner = Channel

        ' The read-only flag selects preview mode, which picks preview files through
        ' IndexPath(_previewMode).
        _previewMode = [ReadOnly]

        ' The segid argument is stored as the step that a read takes when its position repeats.
        _seekStep = segid

    End Sub

    Public Sub AssignSegment(ByVal Handle As CachedSegment)
        Dim previous As CachedSegment = _ownedSegment

        _ownedSegment = Handle

        ' Releases the previous handle only if this reader acquired it, then clears _ownsSegment
        ' so the caller's handle is not released on dispose.
        If Not previous Is Nothing And _ownsSegment Then
            _ownsSegment = False
            _owner.TempFiles.Release(previous)
        End If

    End Sub

    Protected Sub EnsureSegment()

        If _ownedSegment Is Nothing Then
            Dim x As Int32

            x = _segmentIndex.Count - 1

            Dim pv As SegmentInfo

            Dim bt As String

            ' Searches from the newest segment backwards for one whose index file exists. Example:
            ' with three segments and only segment 1's file present, x ends at 1; with none
            ' present, nothing is acquired and OwnedLength stays 0.
            Do Until x < 0
                pv = _segmentIndex.GetAt(x)

                bt = pv.IndexPath(_previewMode)

                If File.Exists(bt) Then Exit Do

                x -= 1

            Loop

            If x < 0 Then Exit Sub

            _ownedSegment = _owner.TempFiles.Acquire(bt, _previewMode, False)

            _ownsSegment = True
        End If

    End Sub

    Public Sub CloseSegment()

        SyncLock _segmentLock
            CloseSegmentInternal()
        End SyncLock

    End Sub

    Public Sub SegmentLength(ByVal Owner As SegmentIndex)

        SyncLock _segmentLock
            ' Only a different index object closes the active segment; passing the same one
            ' changes nothing.
            If Not Object.ReferenceEquals(Owner, _segmentIndex) Then
                _segmentIndex = Owner
                CloseSegmentInternal()
            End If
        End SyncLock

    End Sub

    Protected Overridable Sub CloseSegmentInternal()

        If Not _activeSegment Is Nothing Then _owner.TempFiles.Release(_activeSegment)
        _activeSegment = Nothing

        _activeFileName = ""

        _currentSegment = Nothing
        ' Resetting _activeIndex to 0 with no active segment makes the next EnsurePosition call
        ' LoadPosition.
        _activeIndex = 0


        _currentPosition = 0

    End Sub

    Public ReadOnly Property SegmentLock As LockObject
        Get
            Return _segmentLock
        End Get
    End Property

    Public ReadOnly Property CurrentSegment As SegmentInfo
        Get
            Return _currentSegment
        End Get
    End Property

    Public Function GetTimeAt(ByVal pos As Int64) As Date

        ' Looks the segment up with False as FindAt's second argument, whatever _previewMode is.
        Dim pv As SegmentInfo = _segmentIndex.FindAt(pos, False)

        Return GetTime(pv, pos)

    End Function

    Public Function GetCurrentTime() As Date

        Return GetTime(_currentSegment, _currentPosition)

    End Function

    ''' <summary>
    ''' Positions are 100 ns ticks relative to the segment start. Example: 25,000,000 ticks past Start
    ''' adds 2500 ms. No segment gives Date.MinValue.
    ''' </summary>
    Private Function GetTime(ByVal pv As SegmentInfo, ByVal FrameID As Int64) As Date

        If pv IsNot Nothing Then
            FrameID -= pv.Start
            Return pv.StartDate.AddMilliseconds(FrameID / 10000)
        End If

        Return Date.MinValue

    End Function

    Public ReadOnly Property CurrentPosition As Int64
        Get
            Return _currentPosition
        End Get
    End Property

    Public ReadOnly Property OwnedLength As Int64
        Get
            If _ownedSegment Is Nothing Then Return 0
            Return _ownedSegment.Length
        End Get
    End Property

    Protected Overrides Sub DisposeInternal(ByVal disposing As Boolean)
        ' Handles are released only on an explicit dispose, while _segmentIndex is cleared either
        ' way.
        If disposing Then
            If Not _activeSegment Is Nothing Then
                _owner.TempFiles.Release(_activeSegment)

                _activeSegment = Nothing
            End If

            If Not _ownedSegment Is Nothing Then
                If _ownsSegment Then _owner.TempFiles.Release(_ownedSegment)
                _ownedSegment = Nothing
            End If
        End If

        _segmentIndex = Nothing

        MyBase.DisposeInternal(disposing)

    End Sub

End Class
