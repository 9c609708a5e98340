' Edits one playlist item in place through a modal dialog. Load copies the item's duration,
' optional starting position, transition, stinger, transition duration, display type and video
' choice into the controls. OK writes them back only when the transition duration text parses as
' an integer. Item must be set before the form loads, because both handlers dereference it.
' Stingers are four extra entries appended after the enum entries in the transition combo box.
Imports calneRel

Friend Class PlaylistItemDialog

    ''' <summary>
    ''' Changes reach this object only through the OK handler; Cancel leaves it untouched.
    ''' </summary>
    Public Item As PlaylistItem

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Dim count As Integer
        ' The text is checked as an integer here, but converted with CDbl below, so "500" becomes
        ' 500 milliseconds.
        If Integer.TryParse(TransitionDurationTextBox.Text, count) Then
            ' Only hours, minutes and seconds are read from the picker, so sub-second parts are
            ' dropped.
            Me.Item.Duration = New TimeSpan(DurationPicker.Value.Hour, DurationPicker.Value.Minute, DurationPicker.Value.Second)
            If StartingPositionCheckBox.Checked Then
                Me.Item.Position = New TimeSpan(PositionPicker.Value.Hour, PositionPicker.Value.Minute, PositionPicker.Value.Second)
            Else
                ' A negative position marks "no starting position"; Load treats any value below
                ' zero as unchecked.
                Me.Item.Position = TimeSpan.FromSeconds(-1)
            End If
            Me.Item.TransitionDuration = TimeSpan.FromMilliseconds(CDbl(TransitionDurationTextBox.Text))
            Me.Item.Transition = CType(BrowserLauncher.GetSelectedEnum(TransitionComboBox, Me.Item.Transition), TransitionEffect)
            ' This yields 1 to 4 when a stinger entry is selected and 0 for any enum entry.
            Me.setStingter()
            Me.Item.VideoSelectedIndex = VideoComboBox.SelectedIndex
            Me.Item.DisplayType = DisplayTypeComboBox.SelectedIndex
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Logger.Show(New CALNERELException(CALNERELError.TRANSITION_DURATION_NOT_NUMBER, "PLI_OK", Nothing))
        End If
    End Sub

    Private Sub frmPlayListItem_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ThemeStore.InitializeComponentWithStore(Me)
        ' The picker shows the duration as a time of day after midnight, so 90 seconds displays as
        ' 00:01:30.
        DurationPicker.Value = Today.AddMilliseconds(Me.Item.Duration.TotalMilliseconds)
        If Me.Item.Position >= TimeSpan.Zero Then
            StartingPositionCheckBox.Checked = True
            PositionPicker.Value = Today.AddMilliseconds(Me.Item.Position.TotalMilliseconds)
        Else
            StartingPositionCheckBox.Checked = False
        End If

        ' Clearing first guarantees that the stinger entries added next are the last four items.
        TransitionComboBox.Items.Clear()
        BrowserLauncher.FillEnumComboBox(TransitionComboBox, Me.Item.Transition, CInt(Me.Item.Transition))

        fillStingers()
        TransitionDurationTextBox.Text = CStr(Me.Item.TransitionDuration.TotalMilliseconds)


        Me.Item.FillDisplayType(DisplayTypeComboBox)

        Dim inp As CallPanelBase
        inp = AppState.Channels.FindInput(Me.Item.InputKey)

        If inp IsNot Nothing Then
            If inp.IsSelectable Then
                inp.FillSelectable(VideoLabel, VideoComboBox, Me.Item.VideoSelectedIndex, TransitionEffect.Fade.ToString)
                ' The video selector stays visible only when the input supports selection for the
                ' Fade function.
                If inp.IsSelectableForFunction(TransitionEffect.Fade.ToString) = False Then
                    VideoLabel.Visible = False
                    VideoComboBox.Visible = False
                End If
            End If
        End If

    End Sub

    Private Sub fillStingers()
        TransitionComboBox.Items.Add("Stinger1")
        TransitionComboBox.Items.Add("Stinger2")
        TransitionComboBox.Items.Add("Stinger3")
        TransitionComboBox.Items.Add("Stinger4")

        If Me.Item.Stinger = 1 Then
            ' Indexes count back from the end of the list; with six enum entries, Count is 10 and
            ' Stinger 1 selects index 6. For any other value, the selection made by
            ' FillEnumComboBox stays.
            TransitionComboBox.SelectedIndex = TransitionComboBox.Items.Count - 4
        ElseIf Me.Item.Stinger = 2 Then
            TransitionComboBox.SelectedIndex = TransitionComboBox.Items.Count - 3
        ElseIf Me.Item.Stinger = 3 Then
            TransitionComboBox.SelectedIndex = TransitionComboBox.Items.Count - 2
        ElseIf Me.Item.Stinger = 4 Then
            TransitionComboBox.SelectedIndex = TransitionComboBox.Items.Count - 1
        End If
    End Sub

    Private Sub setStingter()
        ' With nothing selected, Stinger keeps its previous value.
        If TransitionComboBox.SelectedItem IsNot Nothing Then
            If TransitionComboBox.SelectedItem = "Stinger1" Then
                Me.Item.Stinger = 1
            ElseIf TransitionComboBox.SelectedItem = "Stinger2" Then
                Me.Item.Stinger = 2
            ElseIf TransitionComboBox.SelectedItem = "Stinger3" Then
                Me.Item.Stinger = 3
            ElseIf TransitionComboBox.SelectedItem = "Stinger4" Then
                Me.Item.Stinger = 4
            Else
                Me.Item.Stinger = 0
            End If
        End If
    End Sub

    Private Sub cboTransition_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TransitionComboBox.SelectedIndexChanged
        ' Visibility is reset on every change so that leaving a stinger shows the duration field
        ' again.
        TransitionDurationLabel.Visible = True
        TransitionDurationTextBox.Visible = True
        If TransitionComboBox.SelectedItem IsNot Nothing Then
            Dim transitionName As String = CStr(TransitionComboBox.SelectedItem)
            If transitionName = "Stinger1" Or transitionName = "Stinger2" Or transitionName = "Stinger3" Or transitionName = "Stinger4" Then
                TransitionDurationLabel.Visible = False
                TransitionDurationTextBox.Visible = False
            End If
        End If
    End Sub

    Private Sub chkStartingPosition_CheckedChanged(sender As Object, e As EventArgs) Handles StartingPositionCheckBox.CheckedChanged
        ' A disabled picker is ignored on OK, which then stores the negative "unset" position.
        If StartingPositionCheckBox.Checked Then
            PositionPicker.Enabled = True
        Else
            PositionPicker.Enabled = False
        End If
    End Sub

End Class
