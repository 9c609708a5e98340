' Lays out a settings grid whose rows are held in three parallel arrays, so that index i reaches
' row i's label, channel combo and right-hand combo. Rows 0 to 2 are controls already on the form,
' and rows 3 to 8 are built at runtime to match them. The other helpers select a menu entry by its
' text and move frame-rate and resolution values between combo boxes and caller variables through
' InputSource.
Namespace calneRel
Partial Public Class frmSettings
    Inherits System.Windows.Forms.Form

    Friend WithEvents DelayTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ChannelNameProvider As System.Windows.Forms.ColumnHeader
    Friend WithEvents MasterBitRateLabel As System.Windows.Forms.Label
    Friend WithEvents DisplayPanel As System.Windows.Forms.Panel
    Friend WithEvents MultiViewLayoutLabel As System.Windows.Forms.Label
    Friend WithEvents ScShuttleButton As StyledButton
    Friend WithEvents AlertsPanel As System.Windows.Forms.Panel
    Friend WithEvents FtbAlertLabel As System.Windows.Forms.Label
    Friend WithEvents NdiFeimCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents NotificationSoundsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PrivacyPolicyLink As System.Windows.Forms.LinkLabel
    Friend WithEvents EulaLink As System.Windows.Forms.LinkLabel
    Friend WithEvents AudioMixerFollowsCategoriesCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents GlobalDataSourcesCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents CaptionLabel As System.Windows.Forms.Label
    Friend WithEvents GraphicsAdapterHelpButton As StyledButton
    Friend WithEvents StartSrtOutputCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents RecordingAlertCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents RecordingAlertLabel As System.Windows.Forms.Label
    Friend WithEvents SonyPtzNdiCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents AudioDropComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents AudioDropLabel As System.Windows.Forms.Label
    Friend WithEvents WebSecurityCheckBox As System.Windows.Forms.CheckBox

    Friend WithEvents SettingsMenu As UIVerticalMenu
    Friend WithEvents GridPanel As System.Windows.Forms.Panel
    Friend WithEvents FirstColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents SecondColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents ThirdColumnHeader As System.Windows.Forms.ColumnHeader

    ''' <summary>
    ''' The three arrays need at least nine slots, or the assignments at index 8 throw. Rows 3 to 8
    ''' copy the left edges, sizes and font of row 2's controls, so the new rows line up under the
    ''' designer columns.
    ''' </summary>
    Private Sub InitializeRows()

        _multiViewLabels(0) = ChannelLabel
        _channelCombos(0) = ChannelSelector
        _rightCombos(0) = FirstRightCombo

        _multiViewLabels(1) = FontLabel
        _channelCombos(1) = FontCombo
        _rightCombos(1) = OutputCombo

        _multiViewLabels(2) = SizeLabel
        _channelCombos(2) = SizeCombo
        _rightCombos(2) = DeviceCombo

        ' The first runtime row starts one scaled gap below SizeLabel. For example, if
        ' SizeLabel.Bottom is 100, Scale(5) returns 5 and each label is 20 tall, then row 3 sits
        ' at 105 and row 4 at 130.
        Dim iTop As Integer = SizeLabel.Bottom + ListViewStyler.Scale(5)

        For i As Integer = 3 To 8

            Dim lblLabel As New Label
            lblLabel.AutoSize = False
            lblLabel.Font = SizeLabel.Font

            lblLabel.Location = New Point(SizeLabel.Left, iTop)
            lblLabel.Size = SizeLabel.Size
            ' The text of each runtime row comes from its index through GetAuxOutputLabel.
            lblLabel.Text = GetAuxOutputLabel(i)
            lblLabel.TextAlign = SizeLabel.TextAlign
            GridPanel.Controls.Add(lblLabel)
            _multiViewLabels(i) = lblLabel

            Dim cbLabel As ComboBox
            cbLabel = New ComboBox
            cbLabel.Location = New Point(SizeCombo.Left, iTop)
            cbLabel.Size = SizeCombo.Size
            ' DropDownList means a value can only come from the combo's items and cannot be typed
            ' in.
            cbLabel.DropDownStyle = ComboBoxStyle.DropDownList
            GridPanel.Controls.Add(cbLabel)
            _channelCombos(i) = cbLabel

            cbLabel = New ComboBox
            cbLabel.Location = New Point(DeviceCombo.Left, iTop)
            cbLabel.Size = DeviceCombo.Size
            cbLabel.DropDownStyle = ComboBoxStyle.DropDownList
            GridPanel.Controls.Add(cbLabel)
            _rightCombos(i) = cbLabel


            ' The next row is measured from this label's bottom, so each row step equals the label
            ' height plus the scaled gap.
            iTop = lblLabel.Bottom + ListViewStyler.Scale(5)
        Next

    End Sub

    ''' <summary>
    ''' Nothing items are skipped and the first item whose text matches is selected. If nothing
    ''' matches, the current selection is left as it is.
    ''' </summary>
    Private Sub SelectMenuItemByName(ByVal sType As String)

        For Each oItem As Object In SettingsMenu.Items

            If Not oItem Is Nothing AndAlso oItem.ToString = sType Then
                SettingsMenu.SelectedItem = oItem
                Exit For
            End If

        Next

    End Sub


    Private Sub LoadSourceSettings(ByVal cboCombo As ComboBox, ByRef sFrameRate As String, _
                                    ByVal cboResCombo As ComboBox, ByRef iOutputW As Integer, ByRef iOutputH As Integer)

        ' When the combo has no selection, InputSource.Current supplies the frame-rate name
        ' instead.
        Dim resFR As InputSource = cboCombo.SelectedItem
        If resFR Is Nothing Then resFR = InputSource.Current
        sFrameRate = resFR.Name

        ' Width and height are passed back through the ByRef parameters, as GetResolution reads
        ' them from the resolution combo.
        Dim myRes As InputSource.InputRange = InputSource.GetResolution(cboResCombo)
        iOutputW = myRes.Width
        iOutputH = myRes.Height

    End Sub

    ''' <summary>
    ''' This mirrors LoadSourceSettings by pushing the stored frame rate and resolution back into
    ''' the combos. aList is handed to SelectFrameRate together with the name to select.
    ''' </summary>
    Private Sub SaveSourceSettings(ByVal cboCombo As ComboBox, ByVal sFrameRate As String, _
                               ByVal cboResCombo As ComboBox, ByVal iOutputW As Integer, ByVal iOutputH As Integer, ByVal aList() As InputSource)

        InputSource.SelectFrameRate(cboCombo, sFrameRate, aList)
        InputSource.SelectResolution(cboResCombo, iOutputW, iOutputH)

    End Sub

End Class
End Namespace
