Namespace calneRel
Partial Class frmInputSettings
    Inherits System.Windows.Forms.Form

    Friend WithEvents AutoSizeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents TitleTextBox As System.Windows.Forms.TextBox
    Friend WithEvents OpacityTrackBar As System.Windows.Forms.TrackBar
    Friend WithEvents OpacityValueLabel As System.Windows.Forms.Label
    Friend WithEvents ShowBorderCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PrimaryColor As EditorControl
    Friend WithEvents SubtitleTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DurationTrackBar As System.Windows.Forms.TrackBar
    Friend WithEvents DurationValueLabel As System.Windows.Forms.Label
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents SubtitleLabel As System.Windows.Forms.Label
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents EnableShadowCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents EnableOutlineCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SettingsMenu As UIVerticalMenu
    Friend WithEvents ApplyButton As StyledButton
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents FooterPanel As System.Windows.Forms.Panel
    Friend WithEvents LeftPanel As System.Windows.Forms.Panel
    Friend WithEvents RightPanel As System.Windows.Forms.Panel
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents ToolbarPanel As System.Windows.Forms.Panel
    Friend WithEvents PreviewPanel As System.Windows.Forms.Panel
    Friend WithEvents StatusPanel As System.Windows.Forms.Panel
    Friend WithEvents MainZoomPreview As ZoomPreview
    Friend Shadows WithEvents CancelButton As StyledButton
    Friend WithEvents OkButton As StyledButton
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents ResetButton As System.Windows.Forms.Button
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents ButtonFlowPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents ButtonPanel As System.Windows.Forms.Panel
    Friend WithEvents InputList As ExtendedListView
    Friend WithEvents NameColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents TypeColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents StatusColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents SourceList As FunctionComboBox
    Friend WithEvents SourceComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents SearchTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AddButton As System.Windows.Forms.Button
    Friend WithEvents RemoveButton As System.Windows.Forms.Button
    Friend WithEvents MoveUpButton As System.Windows.Forms.Button
    Friend WithEvents IndexColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents FormatComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents FormatLabel As System.Windows.Forms.Label
    Friend WithEvents UrlTextBox As System.Windows.Forms.TextBox
    Friend WithEvents UrlLabel As System.Windows.Forms.Label
    Friend WithEvents PortLabel As System.Windows.Forms.Label
    Friend WithEvents TestButton As System.Windows.Forms.Button
    Friend WithEvents HelpLabel As System.Windows.Forms.Label
    Friend WithEvents DelayTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DurationColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents MainLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents DetailsPanel As System.Windows.Forms.Panel
    Friend WithEvents ConnectButton As System.Windows.Forms.Button
    Friend WithEvents DisconnectButton As System.Windows.Forms.Button
    Friend WithEvents SidePanel As System.Windows.Forms.Panel
    Friend WithEvents VersionLabel As System.Windows.Forms.Label
    Friend Shadows WithEvents HelpButton As StyledButton
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents VolumeTrackBar As System.Windows.Forms.TrackBar
    Friend WithEvents VolumeLabel As System.Windows.Forms.Label
    Friend WithEvents ThemeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents OptionsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents LanguageComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents LanguageLabel As System.Windows.Forms.Label
    Friend WithEvents ThemeLabel As System.Windows.Forms.Label
    Friend WithEvents HostTextBox As System.Windows.Forms.TextBox
    Friend WithEvents EnableLoggingCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents LogPanel As System.Windows.Forms.Panel
    Friend WithEvents LogLabel As System.Windows.Forms.Label
    Friend WithEvents TimeoutLabel As System.Windows.Forms.Label
    Friend WithEvents RetryLabel As System.Windows.Forms.Label
    Friend WithEvents FooterBarPanel As System.Windows.Forms.Panel
    Friend WithEvents PresetComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents PresetNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PresetColumn As System.Windows.Forms.ColumnHeader
End Class
End Namespace
