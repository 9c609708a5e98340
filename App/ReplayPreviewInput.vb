''' <summary>
''' Allows only one instance at a time. The shared _current field records that instance, the
''' constructor throws REPLAY_ALREADY_IN_USE while one exists, and DisposeEnd clears it. On creation
''' the instance registers itself with the active ReplayInput as its secondary input, and its
''' display title is that input's title with " - B" appended.
''' </summary>
Class ReplayPreviewInput
    Inherits CallPanelBase


    Private _replayInput As ReplayInput

    Private Shared _current As ReplayPreviewInput

    Public Sub New(ByVal uid As Guid)
        MyBase.New()

        If GetCurrent() IsNot Nothing Then
            Throw New calneRel.CALNERELException(calneRel.CALNERELError.REPLAY_ALREADY_IN_USE, "ReplayPreviewInput_New", Nothing)
        End If

        AssignID(uid)

        Me._VideoType = calneRel.VideoType.ReplayPreview
        Me._Title = "Replay"


        _replayInput = ReplayInput.GetActiveInstance()
        If _replayInput IsNot Nothing Then _replayInput.AssignSecondaryInput(Me, False)


        EnsureMenu()
        RefreshTitle()
        _current = Me

        m_RenderHost = AppState.Host

    End Sub

    Protected Overrides Function GetCurrentChannel() As ReplayChannel
        If m_ChannelBinding IsNot Nothing Then Return m_ChannelBinding.Channel
        Return Nothing
    End Function


    Public Sub SetSource(ByVal channel As ReplayInput)
        _replayInput = channel
        Me._Title = channel.OwnTitle
    End Sub


    Public Overloads Shared Function GetCurrent() As ReplayPreviewInput
        Return _current
    End Function


    Public Overrides Property DisplayTitle As String
        Get
            If _replayInput IsNot Nothing Then
                ' Example: a source titled Replay 1 shows as Replay 1 - B; without a source, the
                ' instance's own title is used.
                Return _replayInput.OwnTitle & " - B"
            End If

            Return Me.OwnTitle & " - B"
        End Get
        Set(ByVal value As String)
            MyBase.DisplayTitle = value
        End Set
    End Property
    Public Overrides ReadOnly Property IsTitleReadOnly As Boolean
        Get
            Return True
        End Get
    End Property
    Protected Overrides Sub DisposeEnd()
        _replayInput = Nothing

        ' Cleared only while this instance is still the current one.
        If ReferenceEquals(_current, Me) Then
            _current = Nothing
        End If


        MyBase.DisposeEnd()
    End Sub

    ''' <summary>
    ''' Does nothing, and the base StopVideo is not called.
    ''' </summary>
    Public Overrides Sub StopVideo()
    End Sub

End Class
