' Mixes two chosen inputs into one video source: a preview (top) side and an output (bottom) side,
' each drawn every frame into a private input copy and then composited into this source's own
' render target. A transition runs while m_fade is set, and its progress is an opacity counter
' that climbs from 0 toward 255 by a per-frame rate. When the counter reaches 255, Render swaps
' the two sides and posts the combo refresh to the main form with BeginInvoke. The panel's combos
' and its Cut and Fade buttons, plus the ITransitionSelector members, all funnel into
' SetPreviewInput, SetOutputInput and StartTransition. The XML setter only records input numbers,
' and ApplyPendingInputs must be called later to resolve them through FindByNumber.
Imports System.Xml

Friend Class MixInput
    Inherits EmptyVideoSource
    Implements ITransitionSelector, ILifecycle

    ''' <summary>
    ''' Render draws the top side into this copy every frame, and RenderPreview shows this copy in
    ''' the left half of the preview.
    ''' </summary>
    Private m_childATexture As InputCopy
    Private m_childBTexture As InputCopy
    ''' <summary>
    ''' Effect object created by StartTransition. While it is Nothing, Render ignores m_fade and
    ''' draws only the bottom side.
    ''' </summary>
    Private m_transition As IDrawable
    Private m_matrix As New calneRel.MatrixPosition
    Private m_shader As VideoShader2 = AppState.Host.Shaders.NewShader()
    ''' <summary>
    ''' Effect of the last started transition. Merge makes Render composite the live sources instead
    ''' of the two copies.
    ''' </summary>
    Private m_transitionEffect As calneRel.TransitionEffect = calneRel.TransitionEffect.Cut
    ''' <summary>
    ''' Top (preview) and bottom (output) sides. Render draws m_blankInfo for a side that is
    ''' Nothing, and SwapInputs exchanges the two sides when a transition ends.
    ''' </summary>
    Private m_topImageInfo As CallPanelBase
    Private m_bottomImageInfo As CallPanelBase
    Private m_blankInfo As CallPanelBase
    ''' <summary>
    ''' Transition progress from 0 upward. StartTransition resets it to 0, and Render adds the
    ''' per-frame rate after each drawn frame and swaps once it reaches 255 or more.
    ''' </summary>
    Private m_topImageOpacity As Single = 0
    Private m_topImageOpacityRatePerFrame As Single = 0
    ''' <summary>
    ''' Set by Start and cleared by Render after the swap. It does not reset the opacity by itself.
    ''' </summary>
    Private m_fade As Boolean = False
    Private m_panel As Panel
    Private m_previewTitle As OptionButton
    Private m_outputTitle As OptionButton
    Private WithEvents m_PreviewCombo As ComboBox
    Private WithEvents m_OutputCombo As ComboBox
    Private WithEvents m_CutButton As ActionButton
    Private WithEvents m_FadeButton As ActionButton2
    ''' <summary>
    ''' Collapses bursts of QueueUIUpdate calls into one posted DoUpdateUI until that call begins.
    ''' </summary>
    Private m_updatingChildInputUIPending As Boolean = False
    Private m_contextMenu As ContextMenuStrip
    Public Const FadeButtonName As String = "cmdMixFade"
    ''' <summary>
    ''' Stays -1 until SetIndex runs. GetCount returns this value.
    ''' </summary>
    Private m_index As Integer = -1
    ''' <summary>
    ''' Input numbers read from XML, where 0 means nothing is pending. ApplyPendingInputs clears
    ''' each one only after its input is found.
    ''' </summary>
    Private m_pendingPreviewID As Integer = 0
    Private m_pendingOutputID As Integer = 0
    ''' <summary>
    ''' True while RefreshCombos refills the lists, so that the SelectedIndexChanged handlers ignore
    ''' the selection changes made by the refill.
    ''' </summary>
    Private m_updatingList As Boolean = False

    ''' <summary>
    ''' Shared across all instances; Render sets it on entry and its Finally clears it.
    ''' </summary>
    Public Shared IsRendering As Boolean = False

    Public Sub New(ByVal inputKey As System.Guid)
        AppHost.Current.c()
        ' Construction fails with FEATURE_NOT_SUPPORTED when AppHost.Current.w() is false, before any
        ' resources are taken.
        If (Not AppHost.Current.w()) Then
            Throw New calneRel.CALNERELException(calneRel.CALNERELError.FEATURE_NOT_SUPPORTED, "MixInput", Nothing)
        End If

        ' Runs before the ID, render resources, panel and event handler are set up, so a throw
        ' here leaves nothing to undo.
        AppState.Channels.CheckMixRoom()

        Me.AssignID(inputKey)

        Me.InitializeRendering()
        Me.CreatePanel()
        ' DisposeEnd removes this with a new delegate for the same method and instance, which
        ' Visual Basic matches to this subscription.
        AddHandler AppState.Channels.InputsChanged, New InputSwitcher.ClickHandler(AddressOf Me.OnInputsChanged)
        Me._VideoType = calneRel.VideoType.Mix
        AppState.Channels.AddMix(Me)
        Me.RefreshTitle()
    End Sub

    ''' <summary>
    ''' Acts only when the index changes, and the title is one-based: index 0 gives "Mix1" and index
    ''' 2 gives "Mix3".
    ''' </summary>
    Public Sub SetIndex(ByVal index As Integer)
        If m_index <> index Then

            m_index = index
            Me._Title = "Mix" & (m_index + 1)
            If AppState.Channels IsNot Nothing Then AppState.Channels.UpdateTitle(Me)

        End If
    End Sub

    ''' <summary>
    ''' Routes the change through QueueUIUpdate so that the combos are refilled on the main form's
    ''' thread.
    ''' </summary>
    Private Sub OnInputsChanged(ByVal sender As Object, ByVal e As EventArgs)
        Me.QueueUIUpdate()
    End Sub


    ''' <summary>
    ''' Lays out two 100-unit columns, preview at left 0 and output at left 100, each with a title
    ''' row at the top and a combo at 25. The Cut button sits at 60 and the Fade button at 101, each
    ''' 35 high. The Fade button's context menu is filled by Transitions and must be released with
    ''' ForgetMenu in DisposeEndSTA.
    ''' </summary>
    Private Sub CreatePanel()

        Me.m_panel = New Panel
        Me.m_panel.Width = ListViewStyler.Scale(200)
        Me.m_previewTitle = Me.CreateTitle("Preview")
        Me.m_previewTitle.BackColor = ButtonTheme.PreviewTitleColour
        Me.m_outputTitle = Me.CreateTitle("Output")
        Me.m_outputTitle.Left = ListViewStyler.Scale(100)
        Me.m_outputTitle.BackColor = ButtonTheme.OutputTitleColour
        Me.m_panel.Controls.Add(Me.m_previewTitle)
        Me.m_panel.Controls.Add(Me.m_outputTitle)
        Me.m_PreviewCombo = Me.CreateCombo()
        Me.m_PreviewCombo.Top = ListViewStyler.ScaleHeight(25)
        Me.m_OutputCombo = Me.CreateCombo()
        Me.m_OutputCombo.Top = ListViewStyler.ScaleHeight(25)
        Me.m_OutputCombo.Left = ListViewStyler.Scale(100)
        Me.m_panel.Controls.Add(Me.m_PreviewCombo)
        Me.m_panel.Controls.Add(Me.m_OutputCombo)
        Me.m_CutButton = Me.CreateButton("Cut", False)
        Me.m_CutButton.Top = ListViewStyler.ScaleHeight(60)
        Me.m_CutButton.Left = ListViewStyler.Scale(4)
        Me.m_FadeButton = CType(Me.CreateButton("Fade", True), ActionButton2)
        Me.m_FadeButton.Top = ListViewStyler.ScaleHeight(101)
        Me.m_FadeButton.Left = ListViewStyler.Scale(4)
        Me.m_panel.Controls.Add(Me.m_CutButton)
        Me.m_panel.Controls.Add(Me.m_FadeButton)

        Me.m_contextMenu = New ContextMenuStrip

        ' GetTransition and StoreTransition use this button object as their key, so the XML and
        ' the Fade click read the same stored effect and duration.
        Me.m_FadeButton.Name = FadeButtonName
        Me.m_FadeButton.ContextMenuStrip = Me.m_contextMenu
        AppState.Transitions.FillMenu(Me.m_contextMenu, Me.m_FadeButton, False)

    End Sub
    ''' <summary>
    ''' The Finally clears the flag even when a fill throws, so the combo handlers do not stay
    ''' muted.
    ''' </summary>
    Private Sub RefreshCombos()
        Try
            Me.m_updatingList = True
            BrowserLauncher.FillSourceCombo(Me.m_PreviewCombo, Me, Me.m_topImageInfo, False, "None")
            BrowserLauncher.FillSourceCombo(Me.m_OutputCombo, Me, Me.m_bottomImageInfo, False, "None")
        Finally
            Me.m_updatingList = False
        End Try
    End Sub
    ''' <summary>
    ''' Passing fade = True creates an ActionButton2, which is what lets the CType at the Fade
    ''' button's creation succeed.
    ''' </summary>
    Private Function CreateButton(ByVal text As String, ByVal fade As Boolean) As ActionButton
        Dim button As ActionButton = Nothing
        If fade Then
            button = New ActionButton2
        Else
            button = New ActionButton
        End If
        button.Width = ListViewStyler.Scale(98)
        button.Height = ListViewStyler.ScaleHeight(35)
        button.Text = text
        button.BackColor = ButtonTheme.Current.FaceColour
        Return button
    End Function
    Private Function CreateCombo() As ComboBox
        Dim combo As New ComboBox
        ' DropDownList allows only listed items to be chosen, and DisplayMember shows each item's
        ' Name property.
        combo.DropDownStyle = ComboBoxStyle.DropDownList
        combo.Width = ListViewStyler.Scale(100)
        combo.DisplayMember = "Name"
        Return combo
    End Function


    Private Function CreateTitle(ByVal text As String) As OptionButton
        Dim label As New OptionButton
        label.Width = ListViewStyler.Scale(100)
        label.Height = ListViewStyler.ScaleHeight(25)
        label.ForeColor = Color.White
        label.Text = text
        Return label
    End Function

    ''' <summary>
    ''' Does nothing when both sides are the same object, including both Nothing. Otherwise it
    ''' replaces any running transition and restarts it from opacity 0.
    ''' </summary>
    Public Sub StartTransition(ByVal transition As calneRel.TransitionEffect, ByVal duration As Integer)
        If Not (Object.ReferenceEquals(Me.m_topImageInfo, Me.m_bottomImageInfo)) Then

            ' Durations outside 1 to 9999 fall back to 500; for example 0 becomes 500, 10000
            ' becomes 500, and 9999 is kept.
            If duration <= 0 Or duration >= 10000 Then duration = 500

            Me.m_topImageOpacityRatePerFrame = BrowserLauncher.OpacityStepPerFrame(duration, AppState.Host.FrameRate)
            ' A rate of 255 makes the first rendered frame push the opacity to 255, so a cut swaps
            ' after a single frame.
            If transition = calneRel.TransitionEffect.Cut Then Me.m_topImageOpacityRatePerFrame = 255
            Me.m_transition = AppState.Transitions.CreateEffect(transition)
            Me.m_transitionEffect = transition
            Me.m_topImageOpacity = 0
            Me.Start()
        End If
    End Sub

    ''' <summary>
    ''' The render target is created and registered with _TextureHasChanged as A8R8G8B8 before the
    ''' two input copies and the blank source are made.
    ''' </summary>
    Private Sub InitializeRendering()
        Me.e(True)
        VideoShader.zn = True
        Dim tex As calneRel.calneRelTexture = AppState.Host.CreateRenderTarget()
        Me._TextureHasChanged(tex, SlimDX.Direct3D9.Format.A8R8G8B8)

        Me.m_childATexture = AppState.Host.CreateInputCopy()
        Me.m_childBTexture = AppState.Host.CreateInputCopy()

        Me.m_blankInfo = New BlankSource(Guid.NewGuid)
    End Sub

    ''' <summary>
    ''' Returns the left half, centred vertically at half height: a 1920x1080 viewport at 0,0 gives
    ''' X 0, Y 270, W 960, H 540.
    ''' </summary>
    Private Function GetPreviewViewport(ByVal viewport As SlimDX.Direct3D9.Viewport) As SlimDX.Direct3D9.Viewport
        Dim OutputViewportDestination As New SlimDX.Direct3D9.Viewport(viewport.X, CInt(viewport.Y + viewport.Height / 4), CInt(viewport.Width / 2), CInt(viewport.Height / 2))
        Return OutputViewportDestination
    End Function

    ''' <summary>
    ''' Returns the matching right half; the same 1920x1080 viewport gives X 960, Y 270, W 960, H
    ''' 540.
    ''' </summary>
    Private Function GetOutputViewport(ByVal viewport As SlimDX.Direct3D9.Viewport) As SlimDX.Direct3D9.Viewport
        Dim OutputViewportDestination As New SlimDX.Direct3D9.Viewport(CInt(viewport.X + viewport.Width / 2), CInt(viewport.Y + viewport.Height / 4), CInt(viewport.Width / 2), CInt(viewport.Height / 2))
        Return OutputViewportDestination
    End Function

    ''' <summary>
    ''' Shows the top copy as last filled by Render in the left half, using the same 255 draw-level
    ''' entry as Render's no-transition path. It returns the right-half viewport for the caller's
    ''' output drawing, even when nothing was drawn.
    ''' </summary>
    Public Function RenderPreview(ByVal content As SlimDX.Direct3D9.Viewport) As SlimDX.Direct3D9.Viewport
        Dim childA As InputCopy = Me.m_childATexture
        Dim bt As calneRel.calneRelTexture
        If childA IsNot Nothing Then
            bt = childA.Texture
            If bt IsNot Nothing Then
                AppState.Host.Device.Viewport = Me.GetPreviewViewport(content)
                AppState.Host.DrawTexture(bt, AppState.Host.DrawLevels()(255), Me.m_shader, Me.m_matrix.Matrix, False)
            End If
        End If

        Return Me.GetOutputViewport(content)
    End Function

    ''' <summary>
    ''' Called from Render. The fields swap at once, and the combo refresh is posted with
    ''' BeginInvoke so that Render does not wait on the form's thread.
    ''' </summary>
    Private Sub SwapInputs()
        Dim temp As CallPanelBase = Me.m_topImageInfo
        Me.m_topImageInfo = Me.m_bottomImageInfo
        Me.m_bottomImageInfo = temp
        AppHost.MainForm.BeginInvoke(New NotifyCallback(AddressOf Me.DoSwapInputsUI))
    End Sub

    ''' <summary>
    ''' Exceptions are logged and not rethrown, because this runs from the form's message loop.
    ''' </summary>
    Private Sub SwapInputsUI()
        Try
            AppState.Channels.RefreshCanvases()
            Me.RefreshCombos()

        Catch ex As Exception
            Logger.WriteLine("MixInput.SwapInputsUI", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Only the first call posts DoUpdateUI. Later calls are dropped until DoUpdateUI clears the
    ''' flag.
    ''' </summary>
    Private Sub QueueUIUpdate()
        If Me.m_updatingChildInputUIPending = False Then
            Me.m_updatingChildInputUIPending = True
            AppHost.MainForm.BeginInvoke(New NotifyCallback(AddressOf Me.DoUpdateUI))
        End If
    End Sub

    ''' <summary>
    ''' A rebuild value of True refreshes the combos. The combo handlers pass False because their
    ''' combo already shows the choice. RefreshCanvases runs on every real change.
    ''' </summary>
    Public Sub SetPreviewInput(ByVal a As CallPanelBase, ByVal rebuild As Boolean)
        If Not (Object.ReferenceEquals(a, Me.m_topImageInfo)) Then
            Me.m_topImageInfo = a
            If rebuild = True Then
                Me.QueueUIUpdate()
            End If
            AppState.Channels.RefreshCanvases()
        End If
    End Sub

    Public Sub SetOutputInput(ByVal a As CallPanelBase, ByVal rebuild As Boolean)
        If Not (Object.ReferenceEquals(Me.m_bottomImageInfo, a)) Then
            Me.m_bottomImageInfo = a
            If rebuild = True Then
                Me.QueueUIUpdate()
            End If
            AppState.Channels.RefreshCanvases()
        End If
    End Sub


    ''' <summary>
    ''' The selected item converts to SourceDisplay; with no selection the output side becomes
    ''' Nothing and Render draws the blank source there.
    ''' </summary>
    Private Sub OutputCombo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_OutputCombo.SelectedIndexChanged
        If Me.m_updatingList = False Then
            Dim combo As SourceDisplay = Me.m_OutputCombo.SelectedItem
            If combo IsNot Nothing Then
                Me.SetOutputInput(combo.Source, False)
            Else
                Me.SetOutputInput(Nothing, False)
            End If
        End If
    End Sub
    Private Sub PreviewCombo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_PreviewCombo.SelectedIndexChanged
        If Me.m_updatingList = False Then
            Dim combo As SourceDisplay = Me.m_PreviewCombo.SelectedItem
            If combo IsNot Nothing Then
                Me.SetPreviewInput(combo.Source, False)
            Else
                Me.SetPreviewInput(Nothing, False)
            End If
        End If
    End Sub
    ''' <summary>
    ''' The 500 is never used as a time, because StartTransition forces the Cut rate to 255.
    ''' </summary>
    Private Sub CutButton_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles m_CutButton.MouseClick
        Me.StartTransition(calneRel.TransitionEffect.Cut, 500)
    End Sub

    ''' <summary>
    ''' The stored effect and duration replace the Fade/0 defaults when Transitions has them. A
    ''' duration left at 0 becomes 500 in StartTransition.
    ''' </summary>
    Private Sub FadeButton_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles m_FadeButton.MouseClick
        Dim duration As Integer
        Dim transition As calneRel.TransitionEffect = calneRel.TransitionEffect.Fade
        duration = 0
        AppState.Transitions.GetTransition(Me.m_FadeButton, transition, duration)
        Me.StartTransition(transition, duration)
    End Sub

    ''' <summary>
    ''' Produces text such as
    ''' &lt;xml&gt;&lt;transition&gt;Fade&lt;/transition&gt;&lt;duration&gt;500&lt;/duration&gt;&lt;preview&gt;3&lt;/preview&gt;&lt;output&gt;1&lt;/output&gt;&lt;/xml&gt;.
    ''' The effect and duration come from the Fade button's stored setting, not from the last
    ''' transition run, and a side that is Nothing is written as 0.
    ''' </summary>
    Public Overrides Property XML As String
        Get
            Dim transition As calneRel.TransitionEffect = calneRel.TransitionEffect.Fade
            Dim duration As Integer = 0
            AppState.Transitions.GetTransition(Me.m_FadeButton, transition, duration)
            Dim _preview As Integer
            Dim _output As Integer
            If Me.m_topImageInfo IsNot Nothing Then
                _preview = Me.m_topImageInfo.Number
            Else
                _preview = 0
            End If
            If Me.m_bottomImageInfo IsNot Nothing Then
                _output = Me.m_bottomImageInfo.Number
            Else
                _output = 0
            End If
            Return "<xml><transition>" & transition.ToString & "</transition><duration>" & duration.ToString & "</duration><preview>" & _preview & "</preview><output>" & _output & "</output></xml>"
        End Get
        Set(ByVal value As String)
            ' Null or empty text changes nothing. Text that is not well-formed makes LoadXml throw
            ' an XmlException to the caller.
            If Not String.IsNullOrEmpty(value) Then
                Dim ps As New XmlDocument
                ' With no resolver, no external DTD or entity is fetched while the text loads.
                ps.XmlResolver = Nothing
                ps.LoadXml(value)
                Dim transitionNode As XmlNode = ps.SelectSingleNode("//transition")
                ' The duration is stored only when a transition element exists and the duration
                ' parses as an integer.
                If transitionNode IsNot Nothing Then
                    Dim transition As calneRel.TransitionEffect = calneRel.TransitionEffect.Fade
                    ShortcutManager.TryParseTransitionEffect(transitionNode.InnerText, transition)
                    Dim durationNode As XmlNode = ps.SelectSingleNode("//duration")
                    If durationNode IsNot Nothing Then
                        Dim _duration As Integer = 0
                        If Integer.TryParse(durationNode.InnerText, _duration) Then
                            AppState.Transitions.StoreTransition(Me.m_FadeButton, transition, _duration)
                        End If
                    End If
                End If
                ' Inputs are only recorded as pending here; nothing switches until
                ' ApplyPendingInputs runs.
                Dim output As XmlNode = ps.SelectSingleNode("//output")
                Me.SetPendingInput(output, True)
                Dim preview As XmlNode = ps.SelectSingleNode("//preview")
                Me.SetPendingInput(preview, False)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Output is applied before preview. An ID whose number FindByNumber does not find stays
    ''' pending, so a later call retries it; for example, pending output 3 with no input 3 stays 3.
    ''' </summary>
    Public Sub ApplyPendingInputs()
        If Me.m_pendingOutputID > 0 Then
            Dim oOutputInfo As CallPanelBase = AppState.Channels.FindByNumber(Me.m_pendingOutputID)
            If oOutputInfo IsNot Nothing Then
                Me.SetOutputInput(oOutputInfo, True)
                Me.m_pendingOutputID = 0
            End If
        End If
        If Me.m_pendingPreviewID > 0 Then
            Dim oPreviewInfo As CallPanelBase = AppState.Channels.FindByNumber(Me.m_pendingPreviewID)
            If oPreviewInfo IsNot Nothing Then
                Me.SetPreviewInput(oPreviewInfo, True)
                Me.m_pendingPreviewID = 0
            End If
        End If
    End Sub
    ''' <summary>
    ''' Non-numeric values and values of 0 or less are ignored, so the 0 the getter writes for an
    ''' empty side leaves any earlier pending ID in place.
    ''' </summary>
    Private Sub SetPendingInput(ByVal node As XmlNode, ByVal isOutput As Boolean)
        If node IsNot Nothing Then
            Dim id As Integer = 0
            If Integer.TryParse(node.InnerText, id) Then
                If id > 0 Then
                    If isOutput Then
                        Me.m_pendingOutputID = id
                    Else
                        Me.m_pendingPreviewID = id
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only raises the flag. The effect, rate and opacity reset are set up by StartTransition,
    ''' which calls this method last.
    ''' </summary>
    Public Sub Start() Implements ILifecycle.Start
        Me.m_fade = True
    End Sub

    ''' <summary>
    ''' Empty, so a running transition keeps advancing until its opacity reaches 255.
    ''' </summary>
    Public Sub [Stop]() Implements ILifecycle.[Stop]
    End Sub

#Region " Method Overrides "

    ''' <summary>
    ''' Places the mix panel to the right of the panel's current contents, matches its height, and
    ''' widens the host panel by the mix panel's width before the base setup runs.
    ''' </summary>
    Public Overrides Sub SetupPanel(ByVal p As Panel)
        p.Controls.Add(Me.m_panel)
        Me.m_panel.Left = p.Width
        Me.m_panel.Height = p.Height
        p.Width += Me.m_panel.Width
        MyBase.SetupPanel(p)
    End Sub

    Public Overrides Sub Render()
        MixInput.IsRendering = True
        Dim renderViewport As SlimDX.Direct3D9.Viewport
        Dim updatedMatrix As SlimDX.Matrix
        Try
            Dim topGraphicsInfo As CallPanelBase = Me.m_topImageInfo
            Dim bottomGraphicsInfo As CallPanelBase = Me.m_bottomImageInfo
            ' A missing side is drawn from the blank source, so both DrawInput calls always have
            ' an input.
            If topGraphicsInfo Is Nothing Then topGraphicsInfo = Me.m_blankInfo
            If bottomGraphicsInfo Is Nothing Then bottomGraphicsInfo = Me.m_blankInfo
            Dim v As InputCopy = Me.m_childATexture
            Dim t As InputCopy = Me.m_childBTexture
            Dim transitionFx As IDrawable = Me.m_transition

            ' Both copies are Nothing after DisposeEnd, and in that case compositing and
            ' _ReadyToPresent are skipped but the base Render still runs.
            If v IsNot Nothing AndAlso t IsNot Nothing Then
                ' Each side is drawn into its copy every frame, which also keeps RenderPreview's
                ' left half current.
                AppState.Host.DrawInput(calneRel.OutputType.RenderTarget, Nothing, v.Target, topGraphicsInfo, Nothing, renderViewport)
                AppState.Host.DrawInput(calneRel.OutputType.RenderTarget, Nothing, t.Target, bottomGraphicsInfo, Nothing, renderViewport)
                ' The copies take the source's PictureFieldOrder, so code reading them sees the same value as the
                ' source.
                v.PictureFieldOrder = topGraphicsInfo.PictureFieldOrder
                t.PictureFieldOrder = bottomGraphicsInfo.PictureFieldOrder
                ' For Merge, the live sources stay in use, so MergeTransition reads their own
                ' textures and matrices; every other effect composites the copies.
                If Me.m_transitionEffect <> calneRel.TransitionEffect.Merge Then
                    topGraphicsInfo = v
                    bottomGraphicsInfo = t
                End If

                Dim tex As calneRel.calneRelTexture = topGraphicsInfo.Texture
                Dim mat As SlimDX.Matrix = topGraphicsInfo.PrimaryMatrix
                Dim shader As VideoShader2 = topGraphicsInfo.VideoShader
                Dim hasChromaKey As Boolean = topGraphicsInfo.IsChromaKeyed
                Dim tex2 As calneRel.calneRelTexture = bottomGraphicsInfo.Texture
                Dim mat2 As SlimDX.Matrix = bottomGraphicsInfo.PrimaryMatrix
                Dim shader2 As VideoShader2 = bottomGraphicsInfo.VideoShader
                Dim hasChromaKey2 As Boolean = bottomGraphicsInfo.IsChromaKeyed
                Dim _AspectRatio As calneRel.InputAspectRatioType = Me.PictureAspectRatio

                ' If either side lacks a texture or shader, nothing is drawn and the opacity does
                ' not advance, so the transition pauses until both are present.
                If tex IsNot Nothing AndAlso shader IsNot Nothing AndAlso tex2 IsNot Nothing AndAlso shader2 IsNot Nothing Then
                    Try
                        AppState.Host.OpenTarget(Me.RenderTargets(0).PrimarySurface)

                        If Me.m_fade And transitionFx IsNot Nothing Then
                            ' Draw receives the current opacity with the bottom (outgoing) side
                            ' first and the top (incoming) side second.
                            transitionFx.Draw(Me.m_topImageOpacity, bottomGraphicsInfo, mat2, topGraphicsInfo, mat)
                            If TypeOf transitionFx Is MergeTransition Then
                                Dim transitionFxMerge As MergeTransition = CType(transitionFx, MergeTransition)
                                transitionFxMerge.DrawMerge(_AspectRatio)
                            Else
                                If transitionFx.IsEnabled() Then

                                    ' GetIndex picks the draw-level entry for the bottom side; a
                                    ' value of 0 or less skips drawing that side this frame.
                                    Dim leftTexture As Integer = transitionFx.GetIndex()
                                    If leftTexture > 0 Then
                                        transitionFx.Attach(shader2)
                                        AppState.Host.DrawTexture(tex2, AppState.Host.DrawLevelsFor(bottomGraphicsInfo.PictureAspectRatio, _AspectRatio)(leftTexture), shader2, transitionFx.GetTransform(), hasChromaKey2)
                                        transitionFx.Detach(shader2)
                                    End If

                                    ' The last argument tells GetDrawMatrix which side it is
                                    ' handling: False for bottom, True for top.
                                    InputFilter.GetDrawMatrix(bottomGraphicsInfo, updatedMatrix, _AspectRatio, transitionFx, Me.m_topImageOpacity, False)
                                End If
                                If transitionFx.IsVisible() Then

                                    Dim rightTexture As Integer = transitionFx.GetTotal()
                                    If rightTexture > 0 Then
                                        transitionFx.Bind(shader)
                                        AppState.Host.DrawTexture(tex, AppState.Host.DrawLevelsFor(topGraphicsInfo.PictureAspectRatio, _AspectRatio)(rightTexture), shader, transitionFx.GetProjection(), hasChromaKey)
                                        transitionFx.Unbind(shader)
                                    End If

                                    InputFilter.GetDrawMatrix(topGraphicsInfo, updatedMatrix, _AspectRatio, transitionFx, Me.m_topImageOpacity, True)
                                End If
                            End If
                        Else
                            ' With no transition running, only the output side is drawn, at the
                            ' 255 entry with its own matrix.
                            AppState.Host.DrawTexture(tex2, AppState.Host.DrawLevelsFor(bottomGraphicsInfo.PictureAspectRatio, _AspectRatio)(255), shader2, mat2, hasChromaKey2)
                            InputFilter.GetDrawMatrix(bottomGraphicsInfo, updatedMatrix, _AspectRatio, Nothing, 255, False)
                        End If

                        ' With a rate of 8.5, the 30th drawn frame brings the opacity to 255 and
                        ' triggers the swap. Afterwards the opacity stays at 255 or more until the
                        ' next StartTransition.
                        If Me.m_fade Then
                            Me.m_topImageOpacity += Me.m_topImageOpacityRatePerFrame
                            If Me.m_topImageOpacity >= 255 Then
                                Me.SwapInputs()

                                Me.m_fade = False
                            End If
                        End If
                    Finally
                        ' Always runs, even when drawing throws, and closes what the OpenTarget call
                        ' opened.
                        AppState.Host.CloseTarget()

                    End Try
                End If
                ' Called whenever both copies exist, even on frames where the texture check drew
                ' nothing.
                Me._ReadyToPresent(New Size)
            End If

            MyBase.Render()
        Finally
            ' Clears the shared flag even when drawing throws, so the flag never stays set after
            ' Render returns.
            MixInput.IsRendering = False
        End Try
    End Sub

    ''' <summary>
    ''' Each field is set to Nothing after disposal, so a repeated call skips it. ForgetMenu runs
    ''' before the menu is disposed, and only while Transitions still exists.
    ''' </summary>
    Protected Overrides Sub DisposeEndSTA()
        If Me.m_panel IsNot Nothing Then
            Me.m_panel.Dispose()
            Me.m_panel = Nothing
        End If
        If Me.m_contextMenu IsNot Nothing Then
            If AppState.Transitions IsNot Nothing Then
                AppState.Transitions.ForgetMenu(Me.m_contextMenu)
            End If

            Me.m_contextMenu.Dispose()
            Me.m_contextMenu = Nothing
        End If
        If Me.m_CutButton IsNot Nothing Then
            Me.m_CutButton.Dispose()
            Me.m_CutButton = Nothing
        End If
        If Me.m_FadeButton IsNot Nothing Then
            Me.m_FadeButton.Dispose()
            Me.m_FadeButton = Nothing
        End If
        If Me.m_PreviewCombo IsNot Nothing Then
            Me.m_PreviewCombo.Dispose()
            Me.m_PreviewCombo = Nothing
        End If
        If Me.m_OutputCombo IsNot Nothing Then
            Me.m_OutputCombo.Dispose()
            Me.m_OutputCombo = Nothing
        End If
        If Me.m_outputTitle IsNot Nothing Then
            Me.m_outputTitle.Dispose()
            Me.m_outputTitle = Nothing
        End If
        If Me.m_previewTitle IsNot Nothing Then
            Me.m_previewTitle.Dispose()
            Me.m_previewTitle = Nothing
        End If
        MyBase.DisposeEndSTA()
    End Sub

    ''' <summary>
    ''' Leaves the Channels mix list and drops the InputsChanged handler first, so no more UI
    ''' updates are queued. The copies, blank source and shader then go to ReleaseAfterFrame instead
    ''' of being disposed directly here.
    ''' </summary>
    Protected Overrides Sub DisposeEnd()
        If AppState.Channels IsNot Nothing Then
            AppState.Channels.RemoveMix(Me)
            RemoveHandler AppState.Channels.InputsChanged, New InputSwitcher.ClickHandler(AddressOf Me.OnInputsChanged)
        End If

        If Me.m_childATexture IsNot Nothing Then
            AppHost.ReleaseAfterFrame(Me.m_childATexture)
            Me.m_childATexture = Nothing
        End If
        If Me.m_childBTexture IsNot Nothing Then
            AppHost.ReleaseAfterFrame(Me.m_childBTexture)
            Me.m_childBTexture = Nothing
        End If
        If Me.m_blankInfo IsNot Nothing Then
            AppHost.ReleaseAfterFrame(Me.m_blankInfo)
            Me.m_blankInfo = Nothing
        End If
        If Me.m_shader IsNot Nothing Then
            AppHost.ReleaseAfterFrame(Me.m_shader)
            Me.m_shader = Nothing
        End If
        MyBase.DisposeEnd()
    End Sub

#End Region

#Region " ITransitionSelector Explicit Implementation "
    ''' <summary>
    ''' Puts inp on the preview side and then transitions. If inp is already the output side,
    ''' StartTransition sees both sides equal and does nothing.
    ''' </summary>
    Private Sub SetTransitionFor(ByVal inp As CallPanelBase, ByVal transition As calneRel.TransitionEffect, ByVal duration As Integer) Implements ITransitionSelector.SetTransitionFor
        Me.SetPreviewInput(inp, True)
        Me.StartTransition(transition, duration)
    End Sub

    Private Sub SetTransition(ByVal transition As calneRel.TransitionEffect, ByVal duration As Integer) Implements ITransitionSelector.SetTransition
        Me.StartTransition(transition, duration)
    End Sub

    ''' <summary>
    ''' Sets the output side and rebuilds the combos.
    ''' </summary>
    Private Sub SelectItem(ByVal inp As CallPanelBase) Implements ITransitionSelector.SelectItem
        Me.SetOutputInput(inp, True)
    End Sub

    ''' <summary>
    ''' Sets the preview side and rebuilds the combos.
    ''' </summary>
    Private Sub RemoveItem(ByVal inp As CallPanelBase) Implements ITransitionSelector.RemoveItem
        Me.SetPreviewInput(inp, True)
    End Sub

    Private Sub SelectAt(ByVal index As Integer) Implements ITransitionSelector.SelectAt
        ' The zero-based index becomes the number FindByNumber takes, so index 0 looks up 1. Stored IDs
        ' follow the same rule and must be above 0.
        Dim i As CallPanelBase = AppState.Channels.FindByNumber(index + 1)
        Me.SetOutputInput(i, True)
    End Sub

    ''' <summary>
    ''' Uses the same one-based lookup as SelectAt, but sets the preview side instead of the output
    ''' side.
    ''' </summary>
    Private Sub RemoveAt(ByVal index As Integer) Implements ITransitionSelector.RemoveAt
        Dim i As CallPanelBase = AppState.Channels.FindByNumber(index + 1)
        Me.SetPreviewInput(i, True)
    End Sub

    ''' <summary>
    ''' Returns the output (bottom) side.
    ''' </summary>
    Private Function GetNext() As CallPanelBase Implements ITransitionSelector.GetNext
        Return Me.m_bottomImageInfo
    End Function

    ''' <summary>
    ''' Returns the preview (top) side.
    ''' </summary>
    Private Function GetCurrent() As CallPanelBase Implements ITransitionSelector.GetCurrent
        Return Me.m_topImageInfo
    End Function

    ''' <summary>
    ''' Returns the mix index, which is -1 until SetIndex has run.
    ''' </summary>
    Private Function GetCount() As Integer Implements ITransitionSelector.GetCount
        Return Me.m_index
    End Function
#End Region

#Region " Private Methods "
    Private Sub DoSwapInputsUI()
        Me.SwapInputsUI()
    End Sub

    ''' <summary>
    ''' The flag is cleared before the refill, so inputs that change during the refill queue a fresh
    ''' update.
    ''' </summary>
    Private Sub DoUpdateUI()
        Try
            Me.m_updatingChildInputUIPending = False
            Me.RefreshCombos()

        Catch ex As Exception

            Logger.WriteLine("MixInput.UpdateUI", ex.ToString)
        End Try
    End Sub
#End Region

End Class

''' <summary>
''' Orders mixes by ascending Number. When either argument is Nothing, Compare returns 0, and equal
''' numbers also compare equal.
''' </summary>
Friend Class MixInputComparer
    Implements IComparer(Of MixInput)

    Public Function Compare(ByVal x As MixInput, ByVal y As MixInput) As Integer Implements IComparer(Of MixInput).Compare
        If (x IsNot Nothing) And (y IsNot Nothing) Then
            If x.Number > y.Number Then
                Return 1
            ElseIf x.Number < y.Number Then
                Return -1
            End If
        End If

        Return 0
    End Function
End Class
