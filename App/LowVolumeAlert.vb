''' <summary>
''' Raises a volume alert that is hidden from the panel when one program-audio channel stays quiet:
''' each ProcessInternal call reads that channel's levels from AppState and counts consecutive low
''' readings. Missing level data or a negative ChannelIndex returns False and leaves the count
''' unchanged.
''' </summary>
Friend Class LowVolumeAlert
    Inherits Alert

    Private _channelIndex As Integer
    Private _threshold As Single
    Public Sub New()
        MyBase.New(calneRel.AlertType.Volume, "LOW VOLUME")
        Me.ShowInPanel = False
    End Sub
    Public Property ChannelIndex As Integer
        Get
            Return _channelIndex
        End Get
        Set(ByVal value As Integer)
            _channelIndex = value
        End Set
    End Property

    Public Property Threshold As Single
        Get
            Return _threshold
        End Get
        Set(ByVal value As Single)
            _threshold = value
        End Set
    End Property

    ''' <summary>
    ''' Length of the current low streak, reset by any louder reading.
    ''' </summary>
    Private _lowCount As Integer = 0

    Protected Overrides Function ProcessInternal() As Boolean
        If _channelIndex >= 0 AndAlso AppState.ProgramSound IsNot Nothing AndAlso AppState.ProgramSound.Audio IsNot Nothing AndAlso AppState.ProgramSound.Audio.Levels IsNot Nothing Then
            Dim channels As ChannelLevels() = AppState.ProgramSound.Audio.Levels.Channels
            If channels IsNot Nothing AndAlso channels.Length > _channelIndex Then
                Dim level As ChannelLevels = channels(_channelIndex)
                If level IsNot Nothing Then
                    If level.Peak(0) < _threshold And level.Peak(1) < _threshold Then
                        _lowCount += 1
                        ' With NumSecondsToProcess 3, the third low call in a row returns True,
                        ' and later low calls keep returning True because nothing resets the count
                        ' here.
                        If _lowCount >= Me.NumSecondsToProcess Then
                            Return True
                        End If
                    Else
                        _lowCount = 0
                    End If
                End If
            End If
        End If
        Return False
    End Function
End Class
