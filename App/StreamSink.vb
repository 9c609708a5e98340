' Audio blocks from registered sinks are forwarded to a recorder, and two block streams are
' blended into one. A StreamSink adds itself to a SinkRegistry when constructed and removes itself
' on dispose. Its UploadData passes incoming bytes to the recorder under its slot number.
' AudioMixer queues primary and secondary blocks, weights them by a 0–255 level, and writes the
' blend into each secondary block's bytes, which it returns. IndexEventArgs carries an integer
' index in an event.
Option Strict On

Friend Class StreamSink
    Inherits DisposableBase
    Implements IDeviceResource

    Private _recorder As ReplayRecorder
    Private _buffer As Byte()
    ''' <summary>
    ''' One Block instance is reused for every upload: its fields are overwritten on each call and
    ''' the same object is handed to the recorder each time.
    ''' </summary>
    Private _block As Block
    ''' <summary>
    ''' A value of -1 means no slot is assigned yet; IsLost, and so every forwarded upload, depends
    ''' on this being set to zero or more.
    ''' </summary>
    Private _slot As Integer = -1
    Private _registry As SinkRegistry

    Sub New(recorder As ReplayRecorder, registry As SinkRegistry)
        _recorder = recorder
        _block = New Block
        _registry = registry
        _registry.AddSink(Me)
    End Sub

    Protected Overrides Sub DisposeInternal(disposing As Boolean)

        ' Clearing the field after removal means a second dispose does not call RemoveSink again.
        If _registry IsNot Nothing Then
            _registry.RemoveSink(Me)
            _registry = Nothing
        End If

        MyBase.DisposeInternal(disposing)
    End Sub

    Public Property Slot As Integer
        Get
            Return _slot
        End Get
        Set(value As Integer)
            _slot = value
        End Set
    End Property

    ''' <summary>
    ''' Returns True exactly when a slot of zero or more has been assigned; UploadData uses this as
    ''' its gate.
    ''' </summary>
    Public Function IsLost() As Boolean Implements IDeviceResource.IsLost
        Return _slot >= 0
    End Function

    Public Sub SetSurface(surface As SlimDX.Direct3D9.Surface) Implements IDeviceResource.SetSurface
    End Sub

    Public Function IsReady() As Boolean Implements IDeviceResource.IsReady
        Return False
    End Function

    Public Sub UploadData(data As Byte(), length As Integer, timestamp As Long) Implements IDeviceResource.UploadData

        ' Data is only forwarded when a recorder exists and a slot is assigned. The Block's Index
        ' carries the byte length, and Data refers to the caller's array itself.
        If Not _recorder Is Nothing AndAlso IsLost() Then
            _block.Timestamp = timestamp
            _block.Data = data
            _block.Index = length
            _recorder.WriteAudioFrame(_slot, _block)
        End If

    End Sub

    Public Sub Begin() Implements IDeviceResource.Begin
    End Sub

    Public Sub Map(pointer As IntPtr, length As Long, timestamp As Long) Implements IDeviceResource.Map
    End Sub

    Private Sub SetParameter(value As Object, e As SampleEventArgs) Implements IDeviceResource.SetParameter
    End Sub

    Public Function IsDisposed() As Boolean Implements IDeviceResource.IsDisposed
        Return False
    End Function

    Public Sub ReadData(pointer As IntPtr, length As Integer, timestamp As Long) Implements IDeviceResource.ReadData
    End Sub

End Class

Friend Class AudioMixer

    Private _primaryQueue As New Queue(Of Block)
    Private _secondaryQueue As New Queue(Of Block)
    Private _format As AudioFormat
    Private _lastPrimary As Block
    Private _lastSecondary As Block

    Sub New(format As AudioFormat)

        ' Float is accepted only at 32 bits; any other sample type is accepted only at 16 bits.
        ' The GoTo jumps past the Throw for both valid cases.
        If format.SampleType = calneRel.AudioStreamSampleType.Float Then
            If format.BitsPerSample = 32 Then
                GoTo ValidFormat
            End If
        ElseIf format.BitsPerSample = 16 Then
            GoTo ValidFormat
        End If

        Throw New calneRel.Replay.ReplayException("Invalid audio format for Mixer: " & format.SampleType.ToString & " " & format.BitsPerSample)
ValidFormat:
        _format = format

    End Sub

    Sub Reset()
        _primaryQueue.Clear()
        _secondaryQueue.Clear()
        _lastPrimary = Nothing
        _lastSecondary = Nothing
    End Sub

    Function Mix(primary As Block(), secondary As Block(), level As Single) As Block()

        ' The level sets the split between streams, so level 255 gives primary 1 and secondary 0,
        ' and level 51 gives primary 0.2 and secondary 0.8.
        Dim primaryWeight As Single = level / 255.0F
        Dim secondaryWeight As Single = 1 - primaryWeight

        If Not primary Is Nothing Then
            For Each item In primary
                item.Weight = primaryWeight
                _primaryQueue.Enqueue(item)
            Next
        End If

        If Not secondary Is Nothing Then
            For Each item In secondary
                item.Weight = secondaryWeight
                _secondaryQueue.Enqueue(item)
            Next
        End If

        ' Output is produced only when at least two secondary blocks are queued. The loop stops
        ' with one block still queued, so it is held for the next call. Otherwise Nothing is
        ' returned and all queued blocks stay for later.
        If _secondaryQueue.Count > 1 Then

            Dim result As New List(Of Block)

            Do While _secondaryQueue.Count > 1

                Dim current As Block = _secondaryQueue.Dequeue
                ' A secondary block whose timestamp matches the last emitted secondary or last
                ' blended primary is dropped without being returned.
                If IsDuplicate(current) Then Continue Do

                If _primaryQueue.Count > 0 Then

                    Dim other As Block = Nothing

                    ' Duplicate primaries are discarded until one usable block is found. If the
                    ' queue empties first, other stays Nothing.
                    Do While _primaryQueue.Count > 0
                        Dim candidate As Block = _primaryQueue.Dequeue
                        If IsDuplicate(candidate) = False Then
                            other = candidate
                            Exit Do
                        End If
                    Loop

                    ' The primary block is dequeued either way, but it is mixed in only when it
                    ' has weight and a timestamp different from the secondary's; otherwise it is
                    ' lost and the duplicate memory for primaries is cleared.
                    If Not other Is Nothing AndAlso other.Weight > 0.0F AndAlso other.Timestamp <> current.Timestamp Then
                        Blend(other.Data, current.Data, other.Index, current.Index, other.Weight, current.Weight)
                        _lastPrimary = other
                    Else
                        _lastPrimary = Nothing
                    End If

                Else
                    ' Without a primary to blend, the secondary is only scaled by its own weight,
                    ' and left untouched at full weight.
                    If current.Weight < 1.0F Then ApplyGain(current.Data, current.Index, current.Weight)
                    _lastPrimary = Nothing
                End If

                _lastSecondary = current
                result.Add(current)
            Loop

            Return result.ToArray
        End If

        Return Nothing

    End Function

    Private Function IsDuplicate(item As Block) As Boolean
        If item IsNot Nothing Then
            ' Duplicates are judged by timestamp alone, against the most recent emitted secondary
            ' and blended primary.
            If _lastSecondary IsNot Nothing AndAlso _lastSecondary.Timestamp = item.Timestamp Then Return True
            If _lastPrimary IsNot Nothing AndAlso _lastPrimary.Timestamp = item.Timestamp Then Return True
        End If
        Return False
    End Function

    Private Sub Blend(source As Byte(), target As Byte(), sourceLength As Integer, targetLength As Integer, sourceWeight As Single, targetWeight As Single)

        ' Blocks of different byte lengths are not mixed, so the target keeps its original
        ' samples.
        If sourceLength <> targetLength Then
            Return
        End If

        If _format.BitsPerSample = 16 Then

            Dim count As Integer = CInt(sourceLength / 2)
            Dim targetSamples As Short() = New Short(count - 1) {}
            Dim sourceSamples As Short() = New Short(count - 1) {}
            Buffer.BlockCopy(source, 0, sourceSamples, 0, sourceLength)
            Buffer.BlockCopy(target, 0, targetSamples, 0, targetLength)

            Dim sample As Integer = 0
            For i = 0 To count - 1
                ' For example, target 1000 at weight 0.6 gives 600, source 2000 at weight 0.4 adds
                ' 800, and 1400 is written back into the target bytes.
                sample = CInt(targetSamples(i) * targetWeight)
                sample = CInt(sample + sourceSamples(i) * sourceWeight)
                targetSamples(i) = CShort(sample)
            Next

            Buffer.BlockCopy(targetSamples, 0, target, 0, targetLength)

        Else ' 32F

            Dim count As Integer = CInt(sourceLength / 4)
            Dim targetSamples As Single() = New Single(count - 1) {}
            Dim sourceSamples As Single() = New Single(count - 1) {}
            Buffer.BlockCopy(source, 0, sourceSamples, 0, sourceLength)
            Buffer.BlockCopy(target, 0, targetSamples, 0, targetLength)

            Dim sample As Single = 0
            For i = 0 To count - 1

                sample = targetSamples(i) * targetWeight
                sample += sourceSamples(i) * sourceWeight

                targetSamples(i) = sample

            Next

            Buffer.BlockCopy(targetSamples, 0, target, 0, targetLength)

        End If

    End Sub

    ''' <summary>
    ''' Scales the samples in place: the bytes are copied into typed samples, multiplied by the
    ''' gain, and copied back over the same array.
    ''' </summary>
    Private Sub ApplyGain(data As Byte(), length As Integer, gain As Single)

        If _format.BitsPerSample = 16 Then

            Dim count As Integer = CInt(length / 2)
            Dim samples As Short() = New Short(count - 1) {}
            Buffer.BlockCopy(data, 0, samples, 0, length)

            Dim sample As Integer = 0
            For i = 0 To count - 1
                sample = CInt(samples(i) * gain)
                samples(i) = CShort(sample)
            Next

            Buffer.BlockCopy(samples, 0, data, 0, length)

        Else ' 32F

            Dim count As Integer = CInt(length / 4)
            Dim samples As Single() = New Single(count - 1) {}
            Buffer.BlockCopy(data, 0, samples, 0, length)

            Dim sample As Single = 0
            For i = 0 To count - 1
                sample = samples(i) * gain
                samples(i) = sample
            Next

            Buffer.BlockCopy(samples, 0, data, 0, length)

        End If


    End Sub

End Class

''' <summary>
''' EventArgs that carries a single integer index, fixed at construction.
''' </summary>
Friend Class IndexEventArgs
    Inherits System.EventArgs


    Private _index As Integer

    Sub New(index As Integer)
        _index = index
    End Sub

    Public ReadOnly Property Index As Integer
        Get
            Return _index
        End Get
    End Property
End Class
