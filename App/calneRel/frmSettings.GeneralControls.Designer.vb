Namespace calneRel
Partial Class frmSettings
    Inherits System.Windows.Forms.Form

    Friend WithEvents FourthColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents PrimaryButton As StyledButton
    Friend WithEvents SecondaryButton As StyledButton
    Friend WithEvents PreviewPanel As System.Windows.Forms.Panel
    Friend Shadows WithEvents CancelButton As StyledButton
    Friend WithEvents DefaultButton As StyledButton
    Friend Shadows WithEvents HelpButton As StyledButton
    Friend WithEvents EnableCheck As System.Windows.Forms.CheckBox
    Friend WithEvents AutoStartCheck2 As System.Windows.Forms.CheckBox
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents ThemeCombo As System.Windows.Forms.ComboBox
    Friend WithEvents ThemeLabel2 As System.Windows.Forms.Label
    Friend WithEvents LanguageCombo As System.Windows.Forms.ComboBox
    Friend WithEvents LanguageLabel2 As System.Windows.Forms.Label
    Friend WithEvents ShowTipsCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ColorPanel As System.Windows.Forms.Panel
    Friend WithEvents RefreshButton As StyledButton
    Friend WithEvents BrowseButton2 As StyledButton
    Friend WithEvents PathLabel As System.Windows.Forms.Label
    Friend WithEvents PathTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents PortLabel2 As System.Windows.Forms.Label
    Friend WithEvents ResetButton As StyledButton
    Friend WithEvents SaveButton As StyledButton
    Friend WithEvents FontCombo As System.Windows.Forms.ComboBox
    Friend WithEvents FontLabel As System.Windows.Forms.Label
    Friend WithEvents SizeCombo As System.Windows.Forms.ComboBox
    Friend WithEvents SizeLabel As System.Windows.Forms.Label
    Friend WithEvents QualityLabel2 As System.Windows.Forms.Label
    Friend WithEvents QualityCombo As System.Windows.Forms.ComboBox
    Friend WithEvents DeviceCombo As System.Windows.Forms.ComboBox
    Friend WithEvents OutputCombo As System.Windows.Forms.ComboBox
    Friend WithEvents FirstRightCombo As System.Windows.Forms.ComboBox
    Friend WithEvents MuteCheck2 As System.Windows.Forms.CheckBox
    Friend WithEvents ApplyButton2 As System.Windows.Forms.CheckBox
    Friend WithEvents DelayLabel2 As System.Windows.Forms.Label
    Friend WithEvents VolumeLabel2 As System.Windows.Forms.Label
    Friend WithEvents OpacityLabel As System.Windows.Forms.Label
    Friend WithEvents ScaleCombo As System.Windows.Forms.ComboBox
    Friend WithEvents ModeCombo As System.Windows.Forms.ComboBox
    Friend WithEvents ModeLabel2 As System.Windows.Forms.Label
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents StatusLabel2 As System.Windows.Forms.Label
    Friend WithEvents NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents UrlLabel As System.Windows.Forms.Label
    Friend WithEvents AlwaysOnTopCheck As System.Windows.Forms.CheckBox
    Friend WithEvents IdLabel As System.Windows.Forms.Label
    Friend WithEvents SourceCombo As System.Windows.Forms.ComboBox
    Friend WithEvents TargetLabel As System.Windows.Forms.Label
    Friend WithEvents TimeLabel As System.Windows.Forms.Label
    Friend WithEvents MonitorCheck As System.Windows.Forms.CheckBox
    Friend WithEvents PreviewHostPanel As System.Windows.Forms.Panel
    Friend WithEvents ChannelList As System.Windows.Forms.ListView
    Friend WithEvents ChannelNameHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents ChannelIdHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents ConnectButton As System.Windows.Forms.Button
    Friend WithEvents DisconnectButton As System.Windows.Forms.Button
    Friend WithEvents TestButton2 As System.Windows.Forms.Button
    Friend WithEvents ScanButton As StyledButton
    Friend WithEvents StopButton As StyledButton
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents CommandTextBox As System.Windows.Forms.TextBox
    Friend WithEvents RemoveButton As System.Windows.Forms.Button
    Friend WithEvents AddButton As System.Windows.Forms.Button
    Friend WithEvents EditButton As System.Windows.Forms.Button
    Friend WithEvents HintLabel As System.Windows.Forms.Label
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
    Friend WithEvents ErrorLabel As System.Windows.Forms.Label
    Friend WithEvents HostTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents PortCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents TimeoutLabel2 As System.Windows.Forms.Label
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents UserLabel As System.Windows.Forms.Label
    Friend WithEvents RetryButton As StyledButton
    Friend WithEvents StartButton As StyledButton
    Friend WithEvents MultiViewSixteenButton As StyledButton
    Friend WithEvents UndoButton As StyledButton
    Friend WithEvents NoteTextBox2 As System.Windows.Forms.TextBox
End Class
End Namespace
