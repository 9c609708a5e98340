Imports System.Xml
Imports calneRel

''' <summary>
''' Slide show source whose list order is the display order. Each slide's Index is its current
''' position and OriginalIndex its position at load; only the differences are saved.
''' </summary>
Friend MustInherit Class SlideShowBase
    Inherits SlideSourceBase

    Private frmPowerPoint As frmPowerPoint
    Protected CurrentIndex As Integer = 0
    Protected Slides As New List(Of SlideBase)

    Protected Overrides ReadOnly Property _PictureCount() As Integer
        Get
            Return Me.Slides.Count
        End Get
    End Property
    ''' <summary>
    ''' Passes each slide its list position through ResetIndex, in list order.
    ''' </summary>
    Protected Sub ResetSlideIndexes()
        For i As Integer = 0 To Me.Slides.Count - 1
            Me.Slides(i).ResetIndex(i)
        Next
    End Sub
    ''' <summary>
    ''' Only Index is rewritten here, so OriginalIndex keeps the load position and the XML getter
    ''' can still record the move.
    ''' </summary>
    Protected Sub SyncSlideIndexes()
        For i As Integer = 0 To Me.Slides.Count - 1
            Me.Slides(i).Index = i
        Next
    End Sub
    ''' <summary>
    ''' Only moved slides are written. A slide loaded at 0 and now at 2 gives &lt;indexMapping
    ''' original="0" index="2" /&gt;, and an unchanged order gives an empty indexMappings element.
    ''' </summary>
    Public Overrides Property XML() As String
        Get
            Dim oDoc As New XmlDocument
            Dim oNopde As XmlNode

            oNopde = oDoc.CreateElement("indexMappings")
            For Each sb As SlideBase In Me.Slides
                If sb.OriginalIndex <> sb.Index Then

                    Dim oIndexMapping As XmlNode = oDoc.CreateElement("indexMapping")
                    Dim oOriginalAttribute As XmlNode = oDoc.CreateAttribute("original")
                    Dim oIndexAttribute As XmlNode = oDoc.CreateAttribute("index")
                    oOriginalAttribute.InnerText = sb.OriginalIndex
                    oIndexAttribute.InnerText = sb.Index
                    oIndexMapping.Attributes.Append(oOriginalAttribute)
                    oIndexMapping.Attributes.Append(oIndexAttribute)
                    oNopde.AppendChild(oIndexMapping)
                End If
            Next
            oDoc.AppendChild(oNopde)
            Return oDoc.OuterXml
        End Get
        Set(ByVal value As String)
            ' Null or empty text leaves the order untouched and skips _Load. Text that is not XML
            ' makes LoadXml throw.
            If Not String.IsNullOrEmpty(value) Then
                Dim oXDoc As New XmlDocument
                oXDoc.LoadXml(value)
                'Load in the index mappings
                For Each oNode As XmlNode In oXDoc.SelectNodes("//indexMapping")
                    Dim oAttributeOriginal As XmlNode = oNode.Attributes.GetNamedItem("original")
                    Dim oAttributeIndex As XmlNode = oNode.Attributes.GetNamedItem("index")
                    If oAttributeOriginal IsNot Nothing AndAlso oAttributeIndex IsNot Nothing Then
                        Dim iOriginal As Integer = 0
                        Dim iIndex As Integer = 0
                        ' And evaluates both TryParse calls; the mapping is applied only if both
                        ' succeed.
                        If Integer.TryParse(oAttributeOriginal.InnerText, iOriginal) And Integer.TryParse(oAttributeIndex.InnerText, iIndex) Then
                            For Each oSlideBase As SlideBase In Me.Slides
                                If oSlideBase.OriginalIndex = iOriginal Then
                                    oSlideBase.Index = iIndex
                                    ' Only the first slide with this OriginalIndex is changed.
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                Next

                ' Sorting runs once, after every mapping is applied. Matching is by OriginalIndex,
                ' so list positions do not matter while applying.
                Dim oComparer As New SlideBaseIndexComparer
                Me.Slides.Sort(oComparer)

                Me._Load()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Out-of-range indexes make this do nothing. Remove then insert: moving 0 to 2 in [A,B,C,D]
    ''' gives [B,C,A,D], after which every Index is resynced to its position.
    ''' </summary>
    Private Sub MoveSlide(ByVal iOldIndex As Integer, ByVal iNewIndex As Integer)
        If iOldIndex >= 0 And iOldIndex < Me.Slides.Count And iNewIndex >= 0 And iNewIndex < Me.Slides.Count Then
            Dim oSlide As SlideBase = Me.Slides(iOldIndex)
            oSlide.Index = iNewIndex
            Me.Slides.RemoveAt(iOldIndex)
            Me.Slides.Insert(iNewIndex, oSlide)
            Me.SyncSlideIndexes()
        End If
    End Sub
    ''' <summary>
    ''' _Load lets a visible settings window refresh its highlight after the move.
    ''' </summary>
    Protected Sub MoveSlideAndLoad(ByVal iOldIndex As Integer, ByVal iNewIndex As Integer)
        Me.MoveSlide(iOldIndex, iNewIndex)
        Me._Load()
    End Sub
    ''' <summary>
    ''' Two render targets at the current resolution, in the Default pool.
    ''' </summary>
    Protected Sub CreateSlideTextures()
        For i As Integer = 0 To 1
            Me.vTextures(i) = New calneRelTexture(AppState.Host.Device, Me._Resolution.Width, Me._Resolution.Height, 1, SlimDX.Direct3D9.Usage.RenderTarget, SlimDX.Direct3D9.Format.A8R8G8B8, SlimDX.Direct3D9.Pool.Default)
        Next
    End Sub
    Public Overrides ReadOnly Property PositionDisplayType() As calneRel.PositionDisplayType
        Get
            Return calneRel.PositionDisplayType.Number
        End Get
    End Property

#Region "Form"
    Protected Overrides Sub _SetupMenu()
        Me.contextMenu = New ContextMenuStrip
        Dim oClickItem As ToolStripItem = Me.contextMenu.Items.Add("SlideShow Settings")
        AddHandler oClickItem.Click, AddressOf ShowSettingsForm
    End Sub
    Private Sub ShowSettingsForm(ByVal sender As Object, ByVal e As EventArgs)
        Me.ShowSettingsForm()
    End Sub
    ''' <summary>
    ''' The window is built once; later calls only refresh the highlight and bring it forward.
    ''' Thumbnails are added in list order, so panel child i must stay aligned with Slides(i).
    ''' </summary>
    Public Sub ShowSettingsForm()
        If frmPowerPoint Is Nothing Then
            frmPowerPoint = New frmPowerPoint
            With frmPowerPoint
                .Text = Me._Title
                ' Each box is 4 pixels larger than the thumbnail so the 2-pixel padding shows
                ' BackColor as a highlight frame.
                Dim iWidth As Integer = 172
                Dim iHeight As Integer = 130

                For i As Integer = 0 To Me.Slides.Count - 1
                    Dim oSlide As SlideBase = Me.Slides(i)
                    Dim oImage As Bitmap = oSlide.Preview
                    Dim oPictureBox As New PictureBox
                    oPictureBox.SizeMode = PictureBoxSizeMode.StretchImage
                    oPictureBox.Width = iWidth + 4
                    oPictureBox.Height = iHeight + 4
                    oPictureBox.Padding = New Padding(2)
                    oPictureBox.Image = oImage
                    oPictureBox.AllowDrop = True
                    AddHandler oPictureBox.Click, AddressOf PictureBox_Click
                    AddHandler oPictureBox.MouseMove, AddressOf PictureBox_MouseMove
                    AddHandler oPictureBox.DragOver, AddressOf PictureBox_DragOver
                    AddHandler oPictureBox.DragDrop, AddressOf PictureBox_DragDrop
                    AddHandler oPictureBox.MouseDown, AddressOf PictureBox_MouseDown
                    .FlowLayoutPanel1.Controls.Add(oPictureBox)
                Next
                BrowserLauncher.ComboBox_SetValue(.numBeforeWait, Me.startDelay)
                BrowserLauncher.ComboBox_SetNumber(.numAfterWait, Me.endDelay)
                ' Handlers are attached after the initial values are set, so filling the controls
                ' does not write back to the delays or transition.
                AddHandler .numBeforeWait.TextChanged, AddressOf numBeforeWait_TextChanged
                AddHandler .numAfterWait.TextChanged, AddressOf numAfterWait_TextChanged
                BrowserLauncher.ComboBox_SelectEnumValue(.comboTransitionType, Me.transitionEffect, CInt(Me.transitionEffect))
                AddHandler .comboTransitionType.SelectedIndexChanged, AddressOf comboTransitionType_SelectedIndexChanged
            End With
        End If
        Me.UpdateForm()
        frmPowerPoint.Show()
        ' Restores the window if it was minimized.
        frmPowerPoint.WindowState = FormWindowState.Normal
        frmPowerPoint.Focus()
    End Sub
    Private Sub PictureBox_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        e.Effect = DragDropEffects.Move
    End Sub
    ''' <summary>
    ''' The drop data is the dragged box's handle as text. Only boxes in this panel can match, and
    ''' dropping a box on itself does nothing.
    ''' </summary>
    Private Sub PictureBox_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        Dim str As String = CStr(e.Data.GetData(DataFormats.StringFormat))
        Dim iHandle As Integer = 0
        If Integer.TryParse(str, iHandle) Then
            ' Casts every control to PictureBox, so the panel must hold only thumbnails.
            For Each oControl As PictureBox In frmPowerPoint.FlowLayoutPanel1.Controls
                If oControl.Handle = CType(iHandle, IntPtr) Then
                    Dim oPictureBoxSender As PictureBox = sender
                    If Not Object.ReferenceEquals(oControl, oPictureBoxSender) Then

                        ' The dragged box takes the target's position, and the slide is moved the
                        ' same way so panel and list stay aligned.
                        Dim iOldIndex As Integer = frmPowerPoint.FlowLayoutPanel1.Controls.GetChildIndex(oControl)
                        Dim iNewIndex As Integer = frmPowerPoint.FlowLayoutPanel1.Controls.GetChildIndex(oPictureBoxSender)
                        frmPowerPoint.FlowLayoutPanel1.Controls.SetChildIndex(oControl, iNewIndex)
                        Me.MoveSlideAndLoad(iOldIndex, iNewIndex)
                    End If
                    Exit For
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' A drag starts only after a left press stored a point in Tag and the pointer leaves a
    ''' DragSize rectangle centred on that point. Capture is released before DoDragDrop.
    ''' </summary>
    Private Sub PictureBox_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim oControl As PictureBox = sender
            If sender.tag <> Nothing Then
                Dim mousePos As Point = New Point(e.X, e.Y)
                Dim oPoint As Point = oControl.Tag
                Dim dragRect As Rectangle = New Rectangle(oPoint, SystemInformation.DragSize)
                ' Centres the rectangle on the press point: a 4x4 DragSize at (10,10) covers 8 to
                ' 12 on each axis.
                dragRect.X -= (SystemInformation.DragSize.Width / 2)
                dragRect.Y -= (SystemInformation.DragSize.Height / 2)
                If Not dragRect.Contains(mousePos) Then
                    oControl.Capture = False
                    oControl.DoDragDrop(sender.Handle.ToString, DragDropEffects.Move)
                End If
            End If
        End If
    End Sub
    Private Sub PictureBox_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If (e.Button = Windows.Forms.MouseButtons.Left) Then
            Dim oControl As PictureBox = sender
            oControl.Tag = New Point(e.X, e.Y)
        End If
    End Sub
    ''' <summary>
    ''' Text that is not an integer keeps the previous delay.
    ''' </summary>
    Private Sub numBeforeWait_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim oControl As ComboBox = sender
        Dim val As Integer = 0
        If Integer.TryParse(oControl.Text, val) Then
            Me.startDelay = val
        End If
    End Sub
    Private Sub numAfterWait_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim oControl As ComboBox = sender
        Dim val As Integer = 0
        If Integer.TryParse(oControl.Text, val) Then
            Me.endDelay = val
        End If
    End Sub

    Private Sub comboTransitionType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim oControl As ComboBox = sender
        Me.transitionEffect = BrowserLauncher.ComboBox_GetEnumValue(oControl, Me.transitionEffect)
    End Sub
    ''' <summary>
    ''' Re-runs itself on the main form's UI thread when called from another thread. CurrentIndex is
    ''' one-based here: slide i is highlighted when CurrentIndex is i + 1, and 0 highlights none.
    ''' </summary>
    Private Sub UpdateForm()
        If AppHost.MainForm.InvokeRequired Then
            AppHost.MainForm.BeginInvoke(New NotifyCallback(AddressOf UpdateForm))
        Else
            For i As Integer = 0 To Me.Slides.Count - 1
                Dim oPictureBox As PictureBox = frmPowerPoint.FlowLayoutPanel1.Controls(i)
                If i = Me.CurrentIndex - 1 Then
                    oPictureBox.BackColor = Color.DarkGreen
                    frmPowerPoint.FlowLayoutPanel1.ScrollControlIntoView(oPictureBox)
                Else
                    oPictureBox.BackColor = Color.Black
                End If
            Next
        End If
    End Sub
#End Region
    ''' <summary>
    ''' _PicturePosition is one-based, so the first thumbnail sets 1.
    ''' </summary>
    Private Sub PictureBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim oPictureBox As PictureBox = sender
        Dim iIndex As Integer = frmPowerPoint.FlowLayoutPanel1.Controls.GetChildIndex(oPictureBox)
        Me._PicturePosition = iIndex + 1
        Me.UpdateForm()
    End Sub

    ''' <summary>
    ''' The form is disposed on the main form's thread; slides are disposed and the list cleared
    ''' before the base cleanup.
    ''' </summary>
    Protected Overrides Sub DisposeEnd()
        If frmPowerPoint IsNot Nothing Then
            AppHost.MainForm.BeginInvoke(New NotifyCallback(AddressOf frmPowerPoint.Dispose))
        End If

        If Me.Slides IsNot Nothing Then
            For Each oSlideBase As SlideBase In Me.Slides
                If oSlideBase IsNot Nothing Then
                    oSlideBase.Dispose()
                End If
            Next
            Me.Slides.Clear()
        End If
        MyBase.DisposeEnd()
    End Sub
    ''' <summary>
    ''' Only refreshes the window when it is shown; derived classes extend this.
    ''' </summary>
    Protected Overridable Sub _Load()
        If frmPowerPoint IsNot Nothing AndAlso frmPowerPoint.Visible Then
            Me.UpdateForm()
        End If
    End Sub
End Class
