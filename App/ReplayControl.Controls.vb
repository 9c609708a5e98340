' Gives a Windows Forms user control its child-control fields and six public events, with no logic
' in this part. The fields are Friend, so any code in the same assembly can reach these controls
' directly. Most are typed ActionButton, whatever their label, picture, menu or separator names
' suggest. The others are Panel, ComboBox, ColumnHeader, ToolStripMenuItem, ToolStripSeparator and
' ContextMenuStrip. Because each field is WithEvents, a Handles clause naming it stays attached
' when the field is assigned a new control. Only the declaring class can RaiseEvent the six
' events, while outside code can only subscribe to them.
Partial Friend Class ReplayControl
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents LogoPicture As ActionButton
    Friend WithEvents MainPanel As Panel
    Friend WithEvents TitleLabel As ActionButton
    Friend WithEvents SubtitleLabel As ActionButton
    Friend WithEvents IconPicture As ActionButton
    Friend WithEvents StatusLabel3 As ActionButton
    Friend WithEvents CategoryCombo As ComboBox
    Friend WithEvents ListPanel As Panel
    Friend WithEvents NoteLabel As ActionButton
    Friend WithEvents HintLabel2 As ActionButton
    Friend WithEvents FileMenuItem As ToolStripMenuItem
    Friend WithEvents FooterLabel As ActionButton
    Friend WithEvents ValueLabel As ActionButton
    Friend WithEvents UnitLabel As ActionButton
    Friend WithEvents ScaleLabel As ActionButton
    Friend WithEvents OffsetLabel As ActionButton
    Friend WithEvents WidthLabel As ActionButton
    Friend WithEvents HeightLabel As ActionButton
    Friend WithEvents SizeColumn As ColumnHeader
    Friend WithEvents DateColumn As ColumnHeader
    Friend WithEvents PathColumn As ColumnHeader
    Friend WithEvents RowContextMenu As ActionButton
    Friend WithEvents CaptionLabel As ActionButton
    Friend WithEvents MenuSeparator2 As ActionButton
    Friend WithEvents LimitLabel As ActionButton
    Friend WithEvents TagLabel As ActionButton
    Friend WithEvents OwnerLabel As ActionButton
    Friend WithEvents AuthorLabel As ActionButton
    Friend WithEvents VersionLabel As ActionButton
    Friend WithEvents LocationLabel As ActionButton
    Friend WithEvents ModeLabel As ActionButton
    Friend WithEvents ThemeLabel As ActionButton
    Friend WithEvents ScopeLabel As ActionButton
    Friend WithEvents RegionLabel As ActionButton
    Friend WithEvents LanguageLabel As ActionButton
    Friend WithEvents FormatLabel As ActionButton
    Friend WithEvents EncodingLabel As ActionButton
    Friend WithEvents SourceLabel As ActionButton
    Friend WithEvents TargetLabel As ActionButton
    Friend WithEvents PriorityLabel As ActionButton
    Friend WithEvents DetailLabel As ActionButton
    Friend WithEvents ExportMenuItem As ToolStripMenuItem
    Friend WithEvents PrintMenuItem As ToolStripMenuItem
    Friend WithEvents ExitMenuItem As ToolStripMenuItem
    Friend WithEvents StatusColumn As ColumnHeader
    Friend WithEvents HelpMenuItem As ToolStripMenuItem
    Friend WithEvents AboutMenuItem As ToolStripMenuItem
    Friend WithEvents PositionContextMenu As ContextMenuStrip
    Friend WithEvents PositionZoomButton As ActionButton
    Friend WithEvents EditMenuSeparator2 As ToolStripSeparator
    Friend WithEvents MoveToMenuItem As ToolStripMenuItem
    Friend WithEvents CopyToMenuItem As ToolStripMenuItem

    Public Event CamerasSelected As ActionHandler1
    Public Event ItemClicked As ActionHandler2
    Public Event LiveToggled As ActionHandler3
    Public Event RecordingToggled As ActionHandler4
    Public Event CloseRequested As ActionHandler5
    Public Event ApplyRequested As ActionHandler6

End Class
