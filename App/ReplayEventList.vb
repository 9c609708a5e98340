''' <summary>
''' The replay panel's event list: one row per event (name, in, out, duration, speed, then a text
''' column per camera), camera cells lit for the cameras the event plays and the column of the
''' selected camera marked. A click on a camera column header or cell picks that camera
''' (PickedCamera, event CameraPicked); the mouse wheel over the in, out or speed cell nudges it
''' (event ValueNudged); F2 edits the event's text in a box with the session tags (TagDropDown to
''' fill them, TextEdited when done); other keys go to the panel (event UnhandledKeyDown). Selected
''' rows can be dragged onto another row to move them.
''' </summary>
Friend Class ReplayEventList
    Inherits ListView

    Public Const FirstCameraColumn As Integer = 5

    Public Delegate Sub ChannelChangeHandler(ByVal sender As Object, ByVal e As ChannelChangeEventArgs)

    Public Event TextEdited As ChannelChangeHandler
    Public Event TagDropDown As EventHandler
    Public Event UnhandledKeyDown As EventHandler
    Public Event CameraPicked As EventHandler
    Public Event EventSelected As EventHandler
    Public Event ValueNudged As ChannelChangeHandler

    Private m_Camera As Integer
    Private m_SelectedCamera As Integer
    Private m_Editor As ComboBox
    Private m_EditItem As ListViewItem

    ''' <summary>
    ''' The camera (0 to 7) last picked in the list.
    ''' </summary>
    Public Property PickedCamera As Integer
        Get
            Return m_Camera
        End Get
        Set(value As Integer)
            m_Camera = value
        End Set
    End Property

    ''' <summary>
    ''' Set by the designer to 0; the list draws nothing from it.
    ''' </summary>
    Public Property b As Single

    ''' <summary>
    ''' The camera whose column is marked as the one playing.
    ''' </summary>
    Public Property SelectedCamera As Integer
        Get
            Return m_SelectedCamera
        End Get
        Set(value As Integer)
            If value <> m_SelectedCamera Then
                m_SelectedCamera = value
                Me.Invalidate()
            End If
        End Set
    End Property

    Public Sub New()
        Me.DoubleBuffered = True
    End Sub

    ''' <summary>
    ''' True when the point lies above the first row shown, on the column headers (where the
    ''' panel opens no list menu).
    ''' </summary>
    Public Function IsOnHeader(ByVal location As Point) As Boolean
        Return Me.TopItem IsNot Nothing AndAlso location.Y < Me.TopItem.Bounds.Top
    End Function

    ''' <summary>
    ''' Redraws after the columns were shown, hidden or resized.
    ''' </summary>
    Public Sub UpdateColumns()
        Me.Invalidate()
    End Sub

    Public Sub SetCameraEnabled(ByVal clip As ChannelInfo, ByVal camera As Integer, ByVal enabled As Boolean)
        If clip Is Nothing OrElse camera < 0 OrElse camera >= clip.Cameras.Length Then Return
        clip.Cameras(camera) = enabled
        Me.RedrawClip(clip)
    End Sub

    Public Sub ToggleCamera(ByVal clip As ChannelInfo, ByVal camera As Integer)
        If clip Is Nothing OrElse camera < 0 OrElse camera >= clip.Cameras.Length Then Return
        Me.SetCameraEnabled(clip, camera, Not clip.Cameras(camera))
    End Sub

    Public Sub ToggleSelectedCamera(ByVal camera As Integer)
        If Me.InvokeRequired Then
            Me.BeginInvoke(New MethodInvoker(Sub() Me.ToggleSelectedCamera(camera)))
            Return
        End If
        For Each item As ListViewItem In Me.SelectedItems
            Me.ToggleCamera(TryCast(item.Tag, ChannelInfo), camera)
        Next
    End Sub

    Private Sub RedrawClip(ByVal clip As ChannelInfo)
        If Me.InvokeRequired Then
            Me.BeginInvoke(New MethodInvoker(Sub() Me.RedrawClip(clip)))
            Return
        End If
        For Each item As ListViewItem In Me.Items
            If Object.ReferenceEquals(item.Tag, clip) Then Me.Invalidate(item.Bounds)
        Next
    End Sub

    Protected Overrides Sub OnDrawColumnHeader(ByVal e As DrawListViewColumnHeaderEventArgs)
        Dim camera As Integer = e.ColumnIndex - FirstCameraColumn
        Dim back As Color = Color.FromArgb(40, 40, 40)
        If camera = m_SelectedCamera Then back = Color.FromArgb(40, 81, 155)
        Using brush As New SolidBrush(back)
            e.Graphics.FillRectangle(brush, e.Bounds)
        End Using
        TextRenderer.DrawText(e.Graphics, e.Header.Text, Me.Font, e.Bounds, Color.White, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
    End Sub

    Protected Overrides Sub OnDrawItem(ByVal e As DrawListViewItemEventArgs)
        If Me.View <> View.Details Then e.DrawDefault = True
    End Sub

    Protected Overrides Sub OnDrawSubItem(ByVal e As DrawListViewSubItemEventArgs)
        Dim clip As ChannelInfo = TryCast(e.Item.Tag, ChannelInfo)
        Dim camera As Integer = e.ColumnIndex - FirstCameraColumn
        Dim back As Color = Me.BackColor
        If e.Item.Selected Then back = Color.FromArgb(60, 60, 90)
        If clip IsNot Nothing AndAlso camera >= 0 AndAlso camera < clip.Cameras.Length AndAlso clip.Cameras(camera) Then back = Color.FromArgb(0, 110, 50)
        Using brush As New SolidBrush(back)
            e.Graphics.FillRectangle(brush, e.Bounds)
        End Using
        TextRenderer.DrawText(e.Graphics, e.SubItem.Text, Me.Font, e.Bounds, Me.ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.EndEllipsis)
    End Sub

    Protected Overrides Sub OnColumnClick(ByVal e As ColumnClickEventArgs)
        MyBase.OnColumnClick(e)
        Me.PickCamera(e.Column)
    End Sub

    Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
        MyBase.OnMouseClick(e)
        If e.Button <> MouseButtons.Left Then Return
        Dim hit As ListViewHitTestInfo = Me.HitTest(e.Location)
        If hit.Item IsNot Nothing AndAlso hit.SubItem IsNot Nothing Then Me.PickCamera(hit.Item.SubItems.IndexOf(hit.SubItem))
    End Sub

    Private Sub PickCamera(ByVal column As Integer)
        Dim camera As Integer = column - FirstCameraColumn
        If camera < 0 OrElse camera >= ChannelInfo.CameraSlots Then Return
        m_Camera = camera
        RaiseEvent CameraPicked(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' The wheel over an event's in (1), out (2) or speed (4) cell nudges it one step per notch.
    ''' </summary>
    Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
        Dim hit As ListViewHitTestInfo = Me.HitTest(e.Location)
        If hit.Item IsNot Nothing AndAlso hit.SubItem IsNot Nothing AndAlso TypeOf hit.Item.Tag Is ChannelInfo Then
            Dim kind As Integer = 0
            Select Case hit.Item.SubItems.IndexOf(hit.SubItem)
                Case 1 : kind = 1
                Case 2 : kind = 2
                Case 4 : kind = 4
            End Select
            If kind <> 0 AndAlso e.Delta <> 0 Then
                RaiseEvent ValueNudged(Me, New ChannelChangeEventArgs(kind, Math.Sign(e.Delta), DirectCast(hit.Item.Tag, ChannelInfo), hit.Item, ""))
                Return
            End If
        End If
        MyBase.OnMouseWheel(e)
    End Sub

    ''' <summary>
    ''' Dragging selected events starts a move; the panel places them where they are dropped.
    ''' </summary>
    Protected Overrides Sub OnItemDrag(ByVal e As ItemDragEventArgs)
        MyBase.OnItemDrag(e)
        If Me.SelectedItems.Count > 0 Then Me.DoDragDrop(Me.SelectedItems, DragDropEffects.Move)
    End Sub

    Protected Overrides Sub OnDragOver(ByVal e As DragEventArgs)
        MyBase.OnDragOver(e)
        If e.Data.GetDataPresent(GetType(SelectedListViewItemCollection)) Then e.Effect = DragDropEffects.Move
    End Sub

    Protected Overrides Sub OnItemSelectionChanged(ByVal e As ListViewItemSelectionChangedEventArgs)
        MyBase.OnItemSelectionChanged(e)
        If e.IsSelected Then RaiseEvent EventSelected(Me, EventArgs.Empty)
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        If e.KeyCode = Keys.F2 AndAlso Me.SelectedItems.Count > 0 Then
            Me.BeginEdit(Me.SelectedItems(0))
            e.Handled = True
        ElseIf Not e.Handled Then
            RaiseEvent UnhandledKeyDown(Me, e)
        End If
    End Sub

    ''' <summary>
    ''' Opens the text box over the event's own text column, filled with the session tags.
    ''' </summary>
    Private Sub BeginEdit(ByVal item As ListViewItem)
        Dim clip As ChannelInfo = TryCast(item.Tag, ChannelInfo)
        If clip Is Nothing Then Return
        Dim column As Integer = FirstCameraColumn + clip.TextColumn
        If column >= item.SubItems.Count Then Return
        Me.EndEdit(False)
        m_EditItem = item
        m_Editor = New ComboBox With {.Bounds = item.SubItems(column).Bounds, .Text = item.SubItems(column).Text, .DropDownStyle = ComboBoxStyle.DropDown}
        RaiseEvent TagDropDown(m_Editor, EventArgs.Empty)
        AddHandler m_Editor.KeyDown, AddressOf Me.Editor_KeyDown
        AddHandler m_Editor.LostFocus, Sub() Me.EndEdit(True)
        Me.Controls.Add(m_Editor)
        m_Editor.Focus()
    End Sub

    Private Sub Editor_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            Me.EndEdit(True)
            e.Handled = True
        ElseIf e.KeyCode = Keys.Escape Then
            Me.EndEdit(False)
            e.Handled = True
        End If
    End Sub

    Private Sub EndEdit(ByVal accept As Boolean)
        Dim editor As ComboBox = m_Editor
        If editor Is Nothing Then Return
        m_Editor = Nothing
        Dim item As ListViewItem = m_EditItem
        m_EditItem = Nothing
        Dim text As String = editor.Text
        Me.Controls.Remove(editor)
        editor.Dispose()
        If accept AndAlso item IsNot Nothing Then RaiseEvent TextEdited(Me, New ChannelChangeEventArgs(0, 0, TryCast(item.Tag, ChannelInfo), item, text))
    End Sub

End Class

''' <summary>
''' A change asked for in the event list: the Kind (1 in point, 2 out point, 4 speed, 0 text),
''' the Direction (+1 or -1), the event (Clip), its row (Item) and the new Text.
''' </summary>
Friend Class ChannelChangeEventArgs
    Inherits EventArgs

    Public ReadOnly Kind As Integer
    Public ReadOnly Direction As Integer
    Public ReadOnly Clip As ChannelInfo
    Public ReadOnly Item As ListViewItem
    Public ReadOnly Text As String

    Public Sub New(ByVal kind As Integer, ByVal direction As Integer, ByVal clip As ChannelInfo, ByVal item As ListViewItem, ByVal text As String)
        Me.Kind = kind
        Me.Direction = direction
        Me.Clip = clip
        Me.Item = item
        Me.Text = text
    End Sub

End Class
