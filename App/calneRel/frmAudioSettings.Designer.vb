Namespace calneRel
Partial Class frmAudioSettings
    Inherits System.Windows.Forms.Form

    Friend WithEvents DefaultSlider As SliderControl
    Friend WithEvents NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents ApplyButton As StyledButton
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents ResetButton As StyledButton
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents SubtitleLabel As System.Windows.Forms.Label
    Friend WithEvents ValueTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ValueLabel As System.Windows.Forms.Label
    Friend WithEvents DeviceComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents DeviceLabel As System.Windows.Forms.Label
    Friend WithEvents GainTrack As SliderControl
    Friend WithEvents MuteButton As StyledButton
    Friend WithEvents GainLabel As System.Windows.Forms.Label
    Friend WithEvents BalanceLabel As System.Windows.Forms.Label
    Friend WithEvents PanLabel As System.Windows.Forms.Label
    Friend WithEvents SoloButton As StyledButton
    Friend WithEvents BalanceTrack As SliderControl
    Friend WithEvents MeterLabel As System.Windows.Forms.Label
    Friend WithEvents ListenButton As StyledButton
    Friend WithEvents DelayTrack As SliderControl
    Friend WithEvents DelayLabel As System.Windows.Forms.Label
    Friend WithEvents LeftPanel As System.Windows.Forms.Panel
    Friend WithEvents RightPanel As System.Windows.Forms.Panel
    Friend WithEvents SectionMenu As UIVerticalMenu
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents FooterPanel As System.Windows.Forms.Panel
    Friend WithEvents SidePanel As System.Windows.Forms.Panel
    Friend WithEvents GroupPanel As System.Windows.Forms.Panel
    Friend WithEvents RowPanel As System.Windows.Forms.Panel
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents ChannelPanel As System.Windows.Forms.Panel
    Friend WithEvents MeterPanel As System.Windows.Forms.Panel
    Friend WithEvents ToolPanel As System.Windows.Forms.Panel
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents PeakTrack As SliderControl
    Friend WithEvents PeakLabel As System.Windows.Forms.Label
    Friend WithEvents OutputPanel As System.Windows.Forms.Panel
    Friend WithEvents InputPanel As System.Windows.Forms.Panel
    Friend WithEvents BusPanel As System.Windows.Forms.Panel
    Friend WithEvents BusLabel As System.Windows.Forms.Label
    Friend WithEvents RouteLabel As System.Windows.Forms.Label
    Friend WithEvents RouteTrack As SliderControl
    Friend WithEvents TestButton As StyledButton
    Friend WithEvents TestPanel As System.Windows.Forms.Panel
    Friend WithEvents OffsetTrack As SliderControl
    Friend WithEvents TrimTrack As SliderControl
    Friend WithEvents WidthTrack As SliderControl
    Friend WithEvents FadeTrack As SliderControl
    Friend WithEvents RateTrack As SliderControl
    Friend WithEvents ScaleTrack As SliderControl
    Friend WithEvents ThresholdTrack As SliderControl
    Friend WithEvents HoldTrack As SliderControl
    Friend WithEvents ReleaseTrack As SliderControl
    Friend WithEvents AttackTrack As SliderControl
    Friend WithEvents FadeLabel As System.Windows.Forms.Label
    Friend WithEvents RateLabel As System.Windows.Forms.Label
    Friend WithEvents WidthLabel As System.Windows.Forms.Label
    Friend WithEvents ThresholdLabel As System.Windows.Forms.Label
    Friend WithEvents HoldLabel As System.Windows.Forms.Label
    Friend WithEvents ReleaseLabel As System.Windows.Forms.Label
    Friend WithEvents AttackLabel As System.Windows.Forms.Label
    Friend WithEvents DecayLabel As System.Windows.Forms.Label
    Friend WithEvents SustainLabel As System.Windows.Forms.Label
    Friend WithEvents CeilingLabel As System.Windows.Forms.Label
    Friend WithEvents FloorLabel As System.Windows.Forms.Label
    Friend WithEvents OffsetLabel As System.Windows.Forms.Label
    Friend WithEvents ScaleLabel As System.Windows.Forms.Label
    Friend WithEvents LimitLabel As System.Windows.Forms.Label
    Friend WithEvents EnabledCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents HelpToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents SaveButton As StyledButton
    Friend WithEvents CancelButton As StyledButton
    Friend WithEvents InvertCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents MonoCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SurroundPanel As System.Windows.Forms.Panel
    Friend WithEvents MasterPanel As System.Windows.Forms.Panel
    Friend WithEvents ChannelControl As MeterBar
    Friend WithEvents OutputControl As MeterBar
    Friend WithEvents PollTimer As System.Windows.Forms.Timer
    Friend WithEvents AutoGainCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DetailPanel As System.Windows.Forms.Panel
    Friend WithEvents UnitLabel As System.Windows.Forms.Label
    Friend WithEvents MakeupTrack As SliderControl
    Friend WithEvents MakeupLabel As System.Windows.Forms.Label
    Friend WithEvents KneeLabel As System.Windows.Forms.Label
    Friend WithEvents RatioLabel As System.Windows.Forms.Label
    Friend WithEvents MeterDisplay As LevelMeterControl
    Friend WithEvents PeakValueLabel As System.Windows.Forms.Label
    Friend WithEvents RmsValueLabel As System.Windows.Forms.Label

    ''' <summary>
    ''' The form's code uses none of the controls declared above, so none is created.
    ''' </summary>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Me.ClientSize = New System.Drawing.Size(640, 480)
        Me.Name = "frmAudioSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Audio Settings"
    End Sub
End Class
End Namespace
