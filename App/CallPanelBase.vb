Imports System.Xml
Imports SlimDX.Direct3D9

''' <summary>
''' Base of every input: its key, number and title, the textures it renders into, its panel in the
''' input list, and what the render loop and the input list call on it. VideoInput
''' names this class too (project import).
''' </summary>
Partial Friend MustInherit Class CallPanelBase
    Implements IDisposable

    Protected _VideoType As calneRel.VideoType
    Protected _Title As String = ""
    Protected _State As calneRel.PlaybackState
    ''' <summary>
    ''' Entry 0 is what the input renders into and what the preview and output show.
    ''' </summary>
    Protected vTextures As calneRelTexture() = New calneRelTexture(0) {}

    Private m_Number As Integer
    Private m_DisplayTitle As String
    Private m_OutputTitle As String = ""
    Private m_Colour As Color = Color.Black
    Private m_Size As Size
    Private m_FrameReady As Boolean
    Protected m_Disposed As Boolean
    Private m_TitleLabel As Label
    Private m_Rate As Double = 1
    Private m_RangeStart As Long
    Private m_RangeStop As Long
    Private m_FramesPresented As Long

    Public Property ContextMenuStrip As ContextMenuStrip

    ''' <summary>
    ''' The input's key: FindInput looks inputs up by it, shortcuts store it.
    ''' </summary>
    Friend ID As Guid = Guid.NewGuid()

    Public Sub AssignID(ByVal id As Guid)
        Me.ID = id
    End Sub

    Public Overridable ReadOnly Property Name As String
        Get
            Return Me.DisplayTitle
        End Get
    End Property

    ''' <summary>
    ''' The input's place in the input list, from 1; the list sets it.
    ''' </summary>
    Public Property Number As Integer
        Get
            Return m_Number
        End Get
        Friend Set(ByVal value As Integer)
            m_Number = value
            Me.RefreshTitle()
        End Set
    End Property

    Public ReadOnly Property Title As String
        Get
            Return _Title
        End Get
    End Property

    ''' <summary>
    ''' The title the user gave, or the input's own title while none is given.
    ''' </summary>
    Public Overridable Property DisplayTitle As String
        Get
            If String.IsNullOrEmpty(m_DisplayTitle) Then Return _Title
            Return m_DisplayTitle
        End Get
        Set(ByVal value As String)
            m_DisplayTitle = value
            Me.RefreshTitle()
        End Set
    End Property

    Public Overridable ReadOnly Property IsTitleReadOnly As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Number and title, as the panel and the output show them: "1 Blank".
    ''' </summary>
    Public Property OutputTitle As String
        Get
            Return m_OutputTitle
        End Get
        Protected Set(ByVal value As String)
            m_OutputTitle = value
        End Set
    End Property

    Public Sub RefreshTitle()
        m_OutputTitle = m_Number & " " & Me.DisplayTitle
        Me.UpdateTitle()
    End Sub

    ''' <summary>
    ''' Shows the output title on the input's panel, on the panel's thread.
    ''' </summary>
    Public Overridable Sub UpdateTitle()
        Dim lbl As Label = m_TitleLabel
        If lbl Is Nothing OrElse lbl.IsDisposed Then Return
        If lbl.InvokeRequired Then
            lbl.BeginInvoke(New MethodInvoker(AddressOf Me.UpdateTitle))
        Else
            lbl.Text = m_OutputTitle
        End If
    End Sub

    Public Overridable Property Colour As Color
        Get
            Return m_Colour
        End Get
        Set(ByVal value As Color)
            m_Colour = value
        End Set
    End Property

    Public Overridable Property XML As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    Public ReadOnly Property RenderTargets As calneRelTexture()
        Get
            Return vTextures
        End Get
    End Property

    Public ReadOnly Property Texture As calneRelTexture
        Get
            Return vTextures(0)
        End Get
    End Property

    ''' <summary>
    ''' The input's last frame as a picture, copied under the render host's lock; Nothing while it
    ''' has none.
    ''' </summary>
    Public Function GetPicture() As Bitmap
        Dim host As RenderHost = AppState.Host
        If host Is Nothing Then Return Nothing
        SyncLock host
            If Me.Texture Is Nothing Then Return Nothing
            Return Me.Texture.ToBitmap()
        End SyncLock
    End Function

    ''' <summary>
    ''' Places the input's texture when it is drawn into another picture (AppState.Host.DrawTexture): the
    ''' identity fills the target.
    ''' </summary>
    Public Property PrimaryMatrix As SlimDX.Matrix = New SlimDX.Matrix With {.M11 = 1, .M22 = 1, .M33 = 1, .M44 = 1}

    ''' <summary>
    ''' Width and height of the input's picture, as its texture last gave them.
    ''' </summary>
    Public ReadOnly Property Size As Size
        Get
            Return m_Size
        End Get
    End Property

    Protected Sub _UpdateDimensions(ByVal width As Integer, ByVal height As Integer)
        m_Size = New Size(width, height)
    End Sub

    ''' <summary>
    ''' The input renders into a new texture from now on; the one before is the caller's to release.
    ''' </summary>
    Protected Overridable Sub _TextureHasChanged(ByVal texture As calneRelTexture, ByVal offscreenFormat As Format)
        texture.OffscreenFormat = offscreenFormat
        vTextures(0) = texture
        Me._UpdateDimensions(texture.Width, texture.Height)
    End Sub

    ''' <summary>
    ''' A new frame stands in the input's texture; the render loop passes it to the preview or output.
    ''' </summary>
    Protected Sub _ReadyToPresent(ByVal size As Size)
        If Not size.IsEmpty Then Me._UpdateDimensions(size.Width, size.Height)
        m_FrameReady = True
        Threading.Interlocked.Increment(m_FramesPresented)
    End Sub

    ''' <summary>
    ''' True once for each frame made ready since the last call.
    ''' </summary>
    Friend Function TakeFrame() As Boolean
        Dim ready As Boolean = m_FrameReady
        m_FrameReady = False
        Return ready
    End Function

    ''' <summary>
    ''' Source and target rectangles that fit the source inside the target, centred, aspect kept.
    ''' </summary>
    Protected Shared Sub CalculateRect(ByVal source As Size, ByVal target As Size, ByRef sourceRect As Rectangle, ByRef targetRect As Rectangle)
        sourceRect = New Rectangle(Point.Empty, source)
        If source.Width <= 0 OrElse source.Height <= 0 Then
            targetRect = New Rectangle(Point.Empty, target)
            Return
        End If
        Dim scale As Double = Math.Min(target.Width / source.Width, target.Height / source.Height)
        Dim w As Integer = CInt(source.Width * scale)
        Dim h As Integer = CInt(source.Height * scale)
        targetRect = New Rectangle((target.Width - w) \ 2, (target.Height - h) \ 2, w, h)
    End Sub

    ''' <summary>
    ''' Called by the render loop once a frame, after the input has drawn what it has. An input
    ''' showing a replay channel draws the channel's frame into its texture here.
    ''' </summary>
    Public Overridable Sub Render()
        If m_ChannelBinding IsNot Nothing AndAlso m_ChannelBinding.Channel IsNot Nothing Then m_ChannelBinding.Channel.RenderFrame(0)
        Dim buffer As vMix2DTextureFromBuffer = Alloc
        If buffer IsNot Nothing AndAlso buffer.Present() Then Me._ReadyToPresent(Size.Empty)
    End Sub

    Public Overridable Sub StartVideo()
        _State = calneRel.PlaybackState.Running
    End Sub

    Public Overridable Sub PauseVideo()
        _State = calneRel.PlaybackState.Paused
    End Sub

    Public Overridable Sub StopVideo()
        Me.StopPlayback()
    End Sub

    Public Overridable Sub SetPosition(ByVal dMS As Long)
    End Sub

    Public Sub StopPlayback()
        _State = calneRel.PlaybackState.Completed
    End Sub

    ''' <summary>
    ''' Playback speed, 1 for normal. Above 1 only for inputs that support a fast rate.
    ''' </summary>
    Public ReadOnly Property Rate As Double
        Get
            Return m_Rate
        End Get
    End Property

    Public Overridable Sub SetRate(ByVal newRate As Double)
        If Not Me.SupportsFastRate() Then newRate = Math.Min(newRate, 1)
        m_Rate = Math.Max(0, newRate)
    End Sub

    Protected Overridable Function SupportsFastRate() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' The part of the input that plays, in milliseconds from its start.
    ''' </summary>
    Public Overridable Sub SetRange(ByVal startMilliseconds As Long, ByVal stopMilliseconds As Long)
        m_RangeStart = startMilliseconds
        m_RangeStop = stopMilliseconds
    End Sub

    Public ReadOnly Property RangeStart As Long
        Get
            Return m_RangeStart
        End Get
    End Property

    Public ReadOnly Property RangeStop As Long
        Get
            Return m_RangeStop
        End Get
    End Property

    Public Overridable Property [Loop] As Boolean

    Public Overridable Property AutoRestart As Boolean

    ''' <summary>
    ''' Called by the input list to refresh the input's level meters; the base input has none.
    ''' </summary>
    Public Overridable Sub UpdateMeters()
    End Sub

    ''' <summary>
    ''' Connect the input's audio and video to the export outputs; the base input exports nothing.
    ''' </summary>
    Protected Overridable Sub WireUpExportAudio()
    End Sub

    Protected Overridable Sub WireUpExportVideo()
    End Sub

    ''' <summary>
    ''' Whether the input has items (clips, slides) to choose from; the base input has none.
    ''' </summary>
    Public Overridable ReadOnly Property IsSelectable As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Fills the combo with the input's items and selects index; the base input hides both.
    ''' </summary>
    Public Overridable Sub FillSelectable(ByVal label As Label, ByVal combo As ComboBox, ByVal index As Integer, ByVal functionName As String)
        label.Visible = False
        combo.Visible = False
    End Sub

    Public Overridable Function IsSelectableForFunction(ByVal functionName As String) As Boolean
        Return Me.IsSelectable
    End Function

    ''' <summary>
    ''' Fills the input's panel in the input list: its title, across the panel's width as it is now
    ''' and in front. Inputs add their own controls after it, or beside it as the panel widens.
    ''' </summary>
    Public Overridable Sub SetupPanel(ByVal p As Panel)
        m_TitleLabel = New Label With {.Size = New Size(p.Width, 20), .AutoEllipsis = True, .ForeColor = Color.White, .Text = m_OutputTitle}
        p.Controls.Add(m_TitleLabel)
        m_TitleLabel.BringToFront()
    End Sub

    ''' <summary>
    ''' Writes the input's state into its node of the API state XML.
    ''' </summary>
    Public Overridable Sub WriteStateXML(ByVal node As XmlNode)
        Dim doc As XmlDocument = node.OwnerDocument
        For Each pair As String() In {New String() {"key", Me.ID.ToString()}, New String() {"number", CStr(m_Number)}, New String() {"type", _VideoType.ToString()}, New String() {"title", Me.DisplayTitle}, New String() {"state", _State.ToString()}}
            Dim attr As XmlAttribute = doc.CreateAttribute(pair(0))
            attr.Value = pair(1)
            node.Attributes.Append(attr)
        Next
    End Sub

#Region "Stream inputs"

    ''' <summary>
    ''' The buffer decoded frames are put in; each frame rendered draws the one waiting into the
    ''' texture.
    ''' </summary>
    Protected Alloc As vMix2DTextureFromBuffer

    ''' <summary>
    ''' The input's own part of its panel, under the title; Nothing until _SetupDefaultPanel.
    ''' </summary>
    Protected PanelControl As Control

    Private ReadOnly m_Sinks As New SinkRegistry

    ''' <summary>
    ''' The input's title while the user gave none, as Caption sets it.
    ''' </summary>
    Public Property Caption As String
        Get
            Return _Title
        End Get
        Set(ByVal value As String)
            _Title = value
            Me.RefreshTitle()
        End Set
    End Property

    Public Property [Type] As calneRel.VideoType
        Get
            Return _VideoType
        End Get
        Set(ByVal value As calneRel.VideoType)
            _VideoType = value
        End Set
    End Property

    ''' <summary>
    ''' The host an SRT input connects to; empty for a listener.
    ''' </summary>
    Public Property SRTHostname As String = ""

    Public Property Muted As Boolean

    ''' <summary>
    ''' The input's source in the audio engine; Nothing for an input without audio.
    ''' </summary>
    Public Property Audio As vMixAudioEngineInputSource

    ''' <summary>
    ''' The input's sound for count samples per channel at sampleRate and channels, taken from its
    ''' audio source; Nothing for an input without sound.
    ''' </summary>
    Public Overridable Function ReadSamples(ByVal count As Integer, ByVal sampleRate As Integer, ByVal channels As Integer) As Single()
        If Audio Is Nothing Then Return Nothing
        Return Audio.ReadSamples(count, sampleRate, channels)
    End Function

    ''' <summary>
    ''' Where the input's raw stream data goes.
    ''' </summary>
    Public ReadOnly Property Sinks As SinkRegistry
        Get
            Return m_Sinks
        End Get
    End Property

    ''' <summary>
    ''' Number and title: "1 Blank".
    ''' </summary>
    Public ReadOnly Property DisplayTitleAndNumber As String
        Get
            Return m_Number & " " & Me.DisplayTitle
        End Get
    End Property

    ''' <summary>
    ''' The input's frame rate: the output's, unless the input knows its own.
    ''' </summary>
    Public Overridable ReadOnly Property FrameRate As VideoFormatItem
        Get
            Return AppState.Host.Timing.GetFrameRate()
        End Get
    End Property

    ''' <summary>
    ''' Frames made ready since _InitializeStats.
    ''' </summary>
    Public ReadOnly Property FramesPresented As Long
        Get
            Return Threading.Interlocked.Read(m_FramesPresented)
        End Get
    End Property

    ''' <summary>
    ''' Whether the input plays as soon as it is made (Running) or waits for StartVideo (Paused).
    ''' </summary>
    Protected Sub SetupStart(ByVal autoPlay As Boolean)
        _State = If(autoPlay, calneRel.PlaybackState.Running, calneRel.PlaybackState.Paused)
    End Sub

    Protected Sub _SetupDefaultPanel()
        Me.PanelControl = New Panel With {.Dock = DockStyle.Fill, .BackColor = Color.Transparent}
    End Sub

    Protected Sub SetupPanelControl(ByVal p As Panel)
        p.Controls.Add(Me.PanelControl)
    End Sub

    Protected Sub _InitializeStats()
        Threading.Interlocked.Exchange(m_FramesPresented, 0)
    End Sub

    ''' <summary>
    ''' The main window's stream status is brought up to date.
    ''' </summary>
    Protected Sub _UpdateExtRec()
        If AppHost.MainForm IsNot Nothing AndAlso AppHost.MainForm.IsHandleCreated AndAlso AppState.Channel IsNot Nothing Then SrtManager.ScheduleStreamUpdate()
    End Sub

#End Region

    ''' <summary>
    ''' Frees what belongs to the user interface; runs before DisposeEnd.
    ''' </summary>
    Protected Overridable Sub DisposeEndSTA()
        If m_TitleLabel IsNot Nothing Then m_TitleLabel.Dispose()
        If Me.ContextMenuStrip IsNot Nothing Then Me.ContextMenuStrip.Dispose()
        If Me.PanelControl IsNot Nothing Then Me.PanelControl.Dispose()
    End Sub

    ''' <summary>
    ''' Releases the input's textures between frames.
    ''' </summary>
    Protected Overridable Sub DisposeEnd()
        If Alloc IsNot Nothing Then AppHost.ReleaseAfterFrame(Alloc)
        Alloc = Nothing
        For i As Integer = 0 To vTextures.Length - 1
            If vTextures(i) IsNot Nothing Then AppHost.ReleaseAfterFrame(vTextures(i))
            vTextures(i) = Nothing
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If m_Disposed Then Return
        m_Disposed = True
        Me.StopVideo()
        Me.DisposeEndSTA()
        Me.DisposeEnd()
    End Sub

End Class
