' The input base's members for the replay inputs: the channel an input shows (AttachChannel, m_ChannelBinding.Channel),
' its file, speed and aspect ratio, its panel preview, and the members ReplayInput and
' ReplayPreviewInput override or call.
Partial Friend Class CallPanelBase

    ''' <summary>
    ''' The replay channel the input shows (Channel).
    ''' </summary>
    Protected m_ChannelBinding As ChannelBinding
    ''' <summary>
    ''' The render host the input draws on.
    ''' </summary>
    Protected m_RenderHost As RenderHost
    ''' <summary>
    ''' The speed slider of the input's panel, where it has one.
    ''' </summary>
    Protected m_SpeedController As TrackBar

    Private m_FilePath As String = ""
    Private m_FileTitle As String = ""
    Private m_CurrentRate As Double = 1
    Private m_PreviewBox As PictureBox

    Public Sub SetId(ByVal id As Guid)
        Me.AssignID(id)
    End Sub

    Public Property InputType As calneRel.VideoType
        Get
            Return _VideoType
        End Get
        Set(value As calneRel.VideoType)
            _VideoType = value
        End Set
    End Property

    Public Property FilePath As String
        Get
            Return m_FilePath
        End Get
        Set(value As String)
            m_FilePath = value
        End Set
    End Property

    ''' <summary>
    ''' The file's name, which is the input's own title.
    ''' </summary>
    Public Property FileTitle As String
        Get
            Return m_FileTitle
        End Get
        Set(value As String)
            m_FileTitle = value
            _Title = value
        End Set
    End Property

    ''' <summary>
    ''' The input's own title under the engine's name (the replay input's without its " - A").
    ''' </summary>
    Public ReadOnly Property OwnTitle As String
        Get
            Return Me.Title
        End Get
    End Property

    Public Property AspectRatio As calneRel.InputAspectRatioType

    ''' <summary>
    ''' The speed the input plays at, as its panel shows it.
    ''' </summary>
    Public Property CurrentRate As Double
        Get
            Return m_CurrentRate
        End Get
        Set(value As Double)
            m_CurrentRate = value
        End Set
    End Property

    Protected Sub InitSource(ByVal fileName As String)
        m_FilePath = fileName
    End Sub

    ''' <summary>
    ''' The input's menu with Remove, which takes it out of the input list.
    ''' </summary>
    Protected Sub InitializeMenu()
        If Me.ContextMenuStrip Is Nothing Then Me.ContextMenuStrip = New ContextMenuStrip()
    End Sub

    Protected Sub _SetupMenu()
        Me.ContextMenuStrip.Items.Add("Remove", Nothing, Sub() If AppState.Channels IsNot Nothing Then AppState.Channels.RemoveInput(Me))
    End Sub

    Protected Sub EnsureMenu()
        Me.InitializeMenu()
    End Sub

    Protected Sub UpdateFields()
        Me.RefreshTitle()
    End Sub

    ''' <summary>
    ''' Shows the channel: its output texture is the input's.
    ''' </summary>
    Public Sub AttachChannel(ByVal channel As ReplayChannel)
        m_ChannelBinding = New ChannelBinding(channel)
        If channel IsNot Nothing Then vTextures(0) = channel.OutputTexture
        Me.UpdatePlayState()
    End Sub

    Public Sub SwapChannel(ByVal channel As ReplayChannel)
        Me.AttachChannel(channel)
        Me.SetTextureChanged()
    End Sub

    Public ReadOnly Property Channel As ReplayChannel
        Get
            Return Me.GetCurrentChannel()
        End Get
    End Property

    Public ReadOnly Property MainChannel As ReplayChannel
        Get
            If m_ChannelBinding Is Nothing Then Return Nothing
            Return m_ChannelBinding.Channel
        End Get
    End Property

    ''' <summary>
    ''' The input's texture is the channel's again (after a swap) and a new frame is there.
    ''' </summary>
    Public Sub SetTextureChanged()
        Dim ch As ReplayChannel = Me.MainChannel
        If ch IsNot Nothing AndAlso ch.OutputTexture IsNot Nothing Then
            vTextures(0) = ch.OutputTexture
            Me._ReadyToPresent(New Size(ch.OutputTexture.Width, ch.OutputTexture.Height))
        End If
    End Sub

    ''' <summary>
    ''' The size of the frame presented.
    ''' </summary>
    Protected ReadOnly Property PresentState As Size
        Get
            If vTextures(0) Is Nothing Then Return Size.Empty
            Return New Size(vTextures(0).Width, vTextures(0).Height)
        End Get
    End Property

    ''' <summary>
    ''' Running while the channel plays, paused otherwise.
    ''' </summary>
    Public Sub UpdatePlayState()
        Dim ch As ReplayChannel = Me.MainChannel
        If ch IsNot Nothing Then _State = If(ch.Playing, calneRel.PlaybackState.Running, calneRel.PlaybackState.Paused)
    End Sub

    Public Sub UpdatePlayButtons()
        Me.UpdatePlayState()
    End Sub

    ''' <summary>
    ''' Takes the input to the output (isOut clear) or, at the end of its events, back to what is in
    ''' Preview (isOut set); the effect and duration are the mix's, which cuts here.
    ''' </summary>
    Protected Sub PlayTransition(ByVal input As CallPanelBase, ByVal effect As String, ByVal duration As Integer, ByVal isOut As Boolean)
        Dim channels As InputSwitcher = AppState.Channels
        If channels Is Nothing Then Return
        If isOut Then
            If channels.Preview IsNot Nothing AndAlso channels.Preview IsNot input Then channels.SetActive(channels.Preview)
        Else
            channels.SetActive(input)
        End If
    End Sub

    Protected Sub TriggerInput(ByVal o As ILifecycle, ByVal overrideAutoPlay As Boolean)
        If Not overrideAutoPlay Then Me.StartVideo()
    End Sub

    ''' <summary>
    ''' The input is taken to the output by a trigger (shortcut or transition): it starts playing
    ''' unless overrideAutoPlay holds it. (Named OnTrigger: Trigger is the input's trigger list.)
    ''' </summary>
    Public Overridable Sub OnTrigger(ByVal o As ILifecycle, ByVal overrideAutoPlay As Boolean)
    End Sub

    ''' <summary>
    ''' The replay channel the input shows; inputs that show none give Nothing.
    ''' </summary>
    Protected Overridable Function GetCurrentChannel() As ReplayChannel
        Return Me.MainChannel
    End Function

    ''' <summary>
    ''' The size of the picture an input shows in its panel.
    ''' </summary>
    Protected ReadOnly Property PreviewSize As Size
        Get
            Return New Size(160, 90)
        End Get
    End Property

    ''' <summary>
    ''' The panel's title, as every input has it.
    ''' </summary>
    Protected Sub PreparePanel(ByVal p As Panel)
        MyClass.SetupPanel(p)
    End Sub

    ''' <summary>
    ''' A picture box of PreviewSize under the title showing the input's frames (DrawPreview).
    ''' </summary>
    Protected Sub ShowPreview(ByVal p As Panel, ByVal visible As Boolean, ByVal live As Boolean)
        m_PreviewBox = New PictureBox With {.Size = Me.PreviewSize, .Location = New Point(0, 20), .SizeMode = PictureBoxSizeMode.Zoom, .BackColor = Color.Black, .Visible = visible}
        p.Controls.Add(m_PreviewBox)
        If p.Height < m_PreviewBox.Bottom Then p.Height = m_PreviewBox.Bottom
    End Sub

    ''' <summary>
    ''' Draws the input's last frame into its panel's picture box, as the main window's canvases
    ''' show theirs.
    ''' </summary>
    Protected Sub DrawPreview()
        If m_PreviewBox Is Nothing OrElse m_PreviewBox.IsDisposed Then Return
        Dim old As Image = m_PreviewBox.Image
        m_PreviewBox.Image = Me.GetPicture()
        If old IsNot Nothing Then old.Dispose()
    End Sub

End Class

''' <summary>
''' The channel an input shows (Channel).
''' </summary>
Friend Class ChannelBinding
    Public ReadOnly Channel As ReplayChannel

    Public Sub New(ByVal channel As ReplayChannel)
        Me.Channel = channel
    End Sub
End Class
