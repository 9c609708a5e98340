Imports System.IO

Namespace calneRel
''' <summary>
''' The settings window's view: the side menu and the pages that the window's code fills (the
''' outputs' MultiView rows, the shortcuts, the script console), with OK and Cancel.
''' </summary>
Partial Public Class frmSettings

    ''' <summary>
    ''' The constructor builds only the designer controls, with three rows per page; rows 3 to 8 and
    ''' the theme are added later, in the Load handler.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes the base Dispose run even if disposing the component container throws.
        Try
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Me.SettingsMenu = New calneRel.UIVerticalMenu
        Me.pFooter = New System.Windows.Forms.Panel
        Me.cmdOK = New calneRel.StyledButton
        Me.cmdCancel = New calneRel.StyledButton
        Me.GridPanel = New System.Windows.Forms.Panel
        Me.ChannelLabel = New System.Windows.Forms.Label
        Me.ChannelSelector = New System.Windows.Forms.ComboBox
        Me.FirstRightCombo = New System.Windows.Forms.ComboBox
        Me.FontLabel = New System.Windows.Forms.Label
        Me.FontCombo = New System.Windows.Forms.ComboBox
        Me.OutputCombo = New System.Windows.Forms.ComboBox
        Me.SizeLabel = New System.Windows.Forms.Label
        Me.SizeCombo = New System.Windows.Forms.ComboBox
        Me.DeviceCombo = New System.Windows.Forms.ComboBox
        Me.pShortcuts = New System.Windows.Forms.Panel
        Me.lstShortcuts = New calneRel.ShortcutListView
        Me.chKey = New System.Windows.Forms.ColumnHeader
        Me.chFunction = New System.Windows.Forms.ColumnHeader
        Me.chkDuration = New System.Windows.Forms.ColumnHeader
        Me.chInput = New System.Windows.Forms.ColumnHeader
        Me.cmdUp = New System.Windows.Forms.Button
        Me.cmdDown = New System.Windows.Forms.Button
        Me.cmdCloneShortcut = New System.Windows.Forms.Button
        Me.cmdRemoveShortcut = New System.Windows.Forms.Button
        Me.cmdTemplates = New System.Windows.Forms.Button
        Me.cmdImport = New calneRel.StyledButton
        Me.cmdExport = New calneRel.StyledButton
        Me.pScripting = New System.Windows.Forms.Panel
        Me.txtScriptLog = New System.Windows.Forms.TextBox
        Me.timScripts = New System.Windows.Forms.Timer(Me._components)
        Me.fOpen = New System.Windows.Forms.OpenFileDialog
        Me.fSave = New System.Windows.Forms.SaveFileDialog
        Me.pFooter.SuspendLayout()
        Me.GridPanel.SuspendLayout()
        Me.pShortcuts.SuspendLayout()
        Me.pScripting.SuspendLayout()
        Me.SuspendLayout()
        '
        'SettingsMenu
        '
        Me.SettingsMenu.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.SettingsMenu.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.SettingsMenu.Dock = System.Windows.Forms.DockStyle.Left
        Me.SettingsMenu.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.SettingsMenu.ItemHeight = 30
        Me.SettingsMenu.Items.AddRange(New Object() {"Outputs / NDI / SRT", "Shortcuts", "Scripting"})
        Me.SettingsMenu.Name = "tMenu"
        Me.SettingsMenu.Size = New System.Drawing.Size(160, 430)
        Me.SettingsMenu.TabIndex = 0
        '
        'pFooter
        '
        Me.pFooter.Controls.Add(Me.cmdOK)
        Me.pFooter.Controls.Add(Me.cmdCancel)
        Me.pFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pFooter.Name = "pFooter"
        Me.pFooter.Size = New System.Drawing.Size(760, 50)
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.Location = New System.Drawing.Point(540, 10)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(100, 30)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancel.Location = New System.Drawing.Point(650, 10)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(100, 30)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "Cancel"
        '
        'GridPanel
        '
        Me.GridPanel.Controls.Add(Me.ChannelLabel)
        Me.GridPanel.Controls.Add(Me.ChannelSelector)
        Me.GridPanel.Controls.Add(Me.FirstRightCombo)
        Me.GridPanel.Controls.Add(Me.FontLabel)
        Me.GridPanel.Controls.Add(Me.FontCombo)
        Me.GridPanel.Controls.Add(Me.OutputCombo)
        Me.GridPanel.Controls.Add(Me.SizeLabel)
        Me.GridPanel.Controls.Add(Me.SizeCombo)
        Me.GridPanel.Controls.Add(Me.DeviceCombo)
        Me.GridPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridPanel.Name = "GridPanel"
        Me.GridPanel.Size = New System.Drawing.Size(600, 430)
        '
        'ChannelLabel
        '
        Me.ChannelLabel.Location = New System.Drawing.Point(10, 10)
        Me.ChannelLabel.Name = "ChannelLabel"
        Me.ChannelLabel.Size = New System.Drawing.Size(100, 21)
        Me.ChannelLabel.Text = "Output 1"
        Me.ChannelLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ChannelSelector
        '
        Me.ChannelSelector.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ChannelSelector.Location = New System.Drawing.Point(120, 10)
        Me.ChannelSelector.Name = "ChannelSelector"
        Me.ChannelSelector.Size = New System.Drawing.Size(200, 21)
        '
        'FirstRightCombo
        '
        Me.FirstRightCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FirstRightCombo.Location = New System.Drawing.Point(330, 10)
        Me.FirstRightCombo.Name = "FirstRightCombo"
        Me.FirstRightCombo.Size = New System.Drawing.Size(200, 21)
        '
        'FontLabel
        '
        Me.FontLabel.Location = New System.Drawing.Point(10, 36)
        Me.FontLabel.Name = "FontLabel"
        Me.FontLabel.Size = New System.Drawing.Size(100, 21)
        Me.FontLabel.Text = "Output 2"
        Me.FontLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FontCombo
        '
        Me.FontCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FontCombo.Location = New System.Drawing.Point(120, 36)
        Me.FontCombo.Name = "FontCombo"
        Me.FontCombo.Size = New System.Drawing.Size(200, 21)
        '
        'OutputCombo
        '
        Me.OutputCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.OutputCombo.Location = New System.Drawing.Point(330, 36)
        Me.OutputCombo.Name = "OutputCombo"
        Me.OutputCombo.Size = New System.Drawing.Size(200, 21)
        '
        'SizeLabel
        '
        Me.SizeLabel.Location = New System.Drawing.Point(10, 62)
        Me.SizeLabel.Name = "SizeLabel"
        Me.SizeLabel.Size = New System.Drawing.Size(100, 21)
        Me.SizeLabel.Text = "Output 3"
        Me.SizeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SizeCombo
        '
        Me.SizeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SizeCombo.Location = New System.Drawing.Point(120, 62)
        Me.SizeCombo.Name = "SizeCombo"
        Me.SizeCombo.Size = New System.Drawing.Size(200, 21)
        '
        'DeviceCombo
        '
        Me.DeviceCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DeviceCombo.Location = New System.Drawing.Point(330, 62)
        Me.DeviceCombo.Name = "DeviceCombo"
        Me.DeviceCombo.Size = New System.Drawing.Size(200, 21)
        '
        'pShortcuts
        '
        Me.pShortcuts.Controls.Add(Me.lstShortcuts)
        Me.pShortcuts.Controls.Add(Me.cmdUp)
        Me.pShortcuts.Controls.Add(Me.cmdDown)
        Me.pShortcuts.Controls.Add(Me.cmdCloneShortcut)
        Me.pShortcuts.Controls.Add(Me.cmdRemoveShortcut)
        Me.pShortcuts.Controls.Add(Me.cmdTemplates)
        Me.pShortcuts.Controls.Add(Me.cmdImport)
        Me.pShortcuts.Controls.Add(Me.cmdExport)
        Me.pShortcuts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pShortcuts.Name = "pShortcuts"
        Me.pShortcuts.Size = New System.Drawing.Size(600, 430)
        '
        'lstShortcuts
        '
        Me.lstShortcuts.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstShortcuts.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chKey, Me.chFunction, Me.chkDuration, Me.chInput})
        Me.lstShortcuts.FullRowSelect = True
        Me.lstShortcuts.HideSelection = False
        Me.lstShortcuts.Location = New System.Drawing.Point(10, 10)
        Me.lstShortcuts.MultiSelect = False
        Me.lstShortcuts.Name = "lstShortcuts"
        Me.lstShortcuts.Size = New System.Drawing.Size(460, 410)
        Me.lstShortcuts.TabIndex = 0
        Me.lstShortcuts.View = System.Windows.Forms.View.Details
        '
        'chKey
        '
        Me.chKey.Text = "Key"
        Me.chKey.Width = 110
        '
        'chFunction
        '
        Me.chFunction.Text = "Function"
        Me.chFunction.Width = 160
        '
        'chkDuration
        '
        Me.chkDuration.Text = "Duration"
        Me.chkDuration.Width = 70
        '
        'chInput
        '
        Me.chInput.Text = "Input"
        Me.chInput.Width = 100
        '
        'cmdUp
        '
        Me.cmdUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdUp.Location = New System.Drawing.Point(480, 10)
        Me.cmdUp.Name = "cmdUp"
        Me.cmdUp.Size = New System.Drawing.Size(110, 28)
        Me.cmdUp.Text = "Up"
        '
        'cmdDown
        '
        Me.cmdDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDown.Location = New System.Drawing.Point(480, 44)
        Me.cmdDown.Name = "cmdDown"
        Me.cmdDown.Size = New System.Drawing.Size(110, 28)
        Me.cmdDown.Text = "Down"
        '
        'cmdCloneShortcut
        '
        Me.cmdCloneShortcut.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCloneShortcut.Location = New System.Drawing.Point(480, 78)
        Me.cmdCloneShortcut.Name = "cmdCloneShortcut"
        Me.cmdCloneShortcut.Size = New System.Drawing.Size(110, 28)
        Me.cmdCloneShortcut.Text = "Duplicate"
        '
        'cmdRemoveShortcut
        '
        Me.cmdRemoveShortcut.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRemoveShortcut.Location = New System.Drawing.Point(480, 112)
        Me.cmdRemoveShortcut.Name = "cmdRemoveShortcut"
        Me.cmdRemoveShortcut.Size = New System.Drawing.Size(110, 28)
        Me.cmdRemoveShortcut.Text = "Remove"
        '
        'cmdTemplates
        '
        Me.cmdTemplates.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdTemplates.Location = New System.Drawing.Point(480, 160)
        Me.cmdTemplates.Name = "cmdTemplates"
        Me.cmdTemplates.Size = New System.Drawing.Size(110, 28)
        Me.cmdTemplates.Text = "Templates..."
        '
        'cmdImport
        '
        Me.cmdImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdImport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdImport.Location = New System.Drawing.Point(480, 358)
        Me.cmdImport.Name = "cmdImport"
        Me.cmdImport.Size = New System.Drawing.Size(110, 28)
        Me.cmdImport.Text = "Import..."
        '
        'cmdExport
        '
        Me.cmdExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdExport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExport.Location = New System.Drawing.Point(480, 392)
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.Size = New System.Drawing.Size(110, 28)
        Me.cmdExport.Text = "Export..."
        '
        'pScripting
        '
        Me.pScripting.Controls.Add(Me.txtScriptLog)
        Me.pScripting.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pScripting.Name = "pScripting"
        Me.pScripting.Size = New System.Drawing.Size(600, 430)
        Me.pScripting.Padding = New System.Windows.Forms.Padding(10)
        '
        'txtScriptLog
        '
        Me.txtScriptLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtScriptLog.Multiline = True
        Me.txtScriptLog.Name = "txtScriptLog"
        Me.txtScriptLog.ReadOnly = True
        Me.txtScriptLog.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        '
        'timScripts
        '
        Me.timScripts.Enabled = True
        Me.timScripts.Interval = 500
        '
        'fOpen
        '
        Me.fOpen.Filter = "Shortcuts (*.xml)|*.xml|All Files (*.*)|*.*"
        '
        'fSave
        '
        Me.fSave.Filter = "Imported Shortcuts (*.xml)|*.xml|All Shortcuts, list (*.xml)|*.xml"
        '
        'frmSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(760, 480)
        Me.Controls.Add(Me.GridPanel)
        Me.Controls.Add(Me.pShortcuts)
        Me.Controls.Add(Me.pScripting)
        Me.Controls.Add(Me.SettingsMenu)
        Me.Controls.Add(Me.pFooter)
        Me.MinimizeBox = False
        Me.Name = "frmSettings"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Settings"
        Me.pFooter.ResumeLayout(False)
        Me.GridPanel.ResumeLayout(False)
        Me.pShortcuts.ResumeLayout(False)
        Me.pScripting.ResumeLayout(False)
        Me.pScripting.PerformLayout()
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' The outputs page holds nine MultiView rows; the menu opens at the page the caller named, or
    ''' at the first.
    ''' </summary>
    Private Sub frmSettings_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' ReDim(8) gives nine slots, 0 to 8, which InitializeRows needs before it can fill them.
        ReDim _multiViewLabels(8)
        ReDim _channelCombos(8)
        ReDim _rightCombos(8)
        InitializeRows()
        ' This runs after InitializeRows, so the six added rows are already on GridPanel when
        ' ThemeStore receives the form.
        ThemeStore.InitializeComponentWithStore(Me)
        ' Index 0 is set first so a page is chosen even when SelectedMenu matches no item, because
        ' SelectMenuItemByName then leaves the selection alone.
        SettingsMenu.SelectedIndex = 0
        If Not String.IsNullOrEmpty(SelectedMenu) Then SelectMenuItemByName(SelectedMenu)
        RefreshShortcuts()
    End Sub

    ''' <summary>
    ''' Shows the page of the selected menu item; the pages are in the menu's order.
    ''' </summary>
    Private Sub SettingsMenu_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SettingsMenu.SelectedIndexChanged
        ' The order must match the menu's items, so index 0 is "Outputs / NDI / SRT", 1 is
        ' "Shortcuts" and 2 is "Scripting"; a menu item with no panel here would hide every page.
        Dim pages As Panel() = {GridPanel, pShortcuts, pScripting}
        For i As Integer = 0 To pages.Length - 1
            ' For example, SelectedIndex 1 shows pShortcuts and hides GridPanel and pScripting; an
            ' index of -1 hides all three.
            pages(i).Visible = (i = SettingsMenu.SelectedIndex)
        Next
    End Sub

#Region "Shortcuts"

    Private Sub RefreshShortcuts()
        ' Each shortcut handler below calls this after changing the store, so the rows and their
        ' Tags are rebuilt from it through _shortcutFilter.
        AppState.Bridge.PopulateList(lstShortcuts, Nothing, _shortcutFilter)
    End Sub

    ''' <summary>
    ''' The shortcut of the selected row, or Nothing, which the store's moves and removal pass over.
    ''' </summary>
    Private Function SelectedShortcut() As Shortcut
        If lstShortcuts.SelectedItems.Count = 0 Then Return Nothing
        ' MultiSelect is False, so at most one row is selected, and its Tag holds the Shortcut.
        Return CType(lstShortcuts.SelectedItems(0).Tag, Shortcut)
    End Function

    Private Sub cmdUp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdUp.Click
        AppState.Bridge.MoveUp(SelectedShortcut)
        RefreshShortcuts()
    End Sub

    Private Sub cmdDown_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDown.Click
        AppState.Bridge.MoveDown(SelectedShortcut)
        RefreshShortcuts()
    End Sub

    Private Sub cmdCloneShortcut_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCloneShortcut.Click
        Dim sc As Shortcut = SelectedShortcut()
        ' Unlike the moves and removal, Duplicate is never called with Nothing.
        If sc Is Nothing Then Return
        AppState.Bridge.Duplicate(sc)
        RefreshShortcuts()
    End Sub

    Private Sub cmdRemoveShortcut_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdRemoveShortcut.Click
        AppState.Bridge.Remove(SelectedShortcut)
        RefreshShortcuts()
    End Sub

    ''' <summary>
    ''' The file's shortcuts replace the imported ones (XML as the imported shortcuts export).
    ''' </summary>
    Private Sub cmdImport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdImport.Click
        ' A cancelled dialog returns before anything is read or refreshed.
        If fOpen.ShowDialog(Me) <> DialogResult.OK Then Return
        Try
            ' Reading the file and loading it share one Try, so an unreadable file and rejected
            ' content both end in the same error box.
            AppState.Bridge.LoadImportedShortcuts(File.ReadAllText(fOpen.FileName))
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Import", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' The list is rebuilt even after a failed import.
        RefreshShortcuts()
    End Sub

    ''' <summary>
    ''' The first file type writes the imported shortcuts so that Import reads them back, the second
    ''' lists all shortcuts with their settings.
    ''' </summary>
    Private Sub cmdExport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdExport.Click
        If fSave.ShowDialog(Me) <> DialogResult.OK Then Return
        ' FilterIndex counts from 1, so 2 is the "All Shortcuts, list" entry, and any other index
        ' writes the imported shortcuts; a write error is not caught here.
        If fSave.FilterIndex = 2 Then
            File.WriteAllText(fSave.FileName, AppState.Bridge.ExportShortcutsXml)
        Else
            File.WriteAllText(fSave.FileName, AppState.Bridge.ExportImportedXml)
        End If
    End Sub

    ''' <summary>
    ''' Lists "Current" (the shortcuts as they are) and the installed templates; another template
    ''' chosen takes the place of the shortcuts on its keys.
    ''' </summary>
    Private Sub cmdTemplates_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdTemplates.Click
        ' Using disposes the temporary dialog together with its list and button.
        Using frm As New Form With {.Text = "Templates", .Size = New Size(300, 300), .StartPosition = FormStartPosition.CenterParent, .ShowInTaskbar = False}
            Dim lst As New ListBox With {.Dock = DockStyle.Fill}
            Dim cmdApply As New Button With {.Text = "Apply", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}
            frm.Controls.Add(lst)
            frm.Controls.Add(cmdApply)
            ' Only the shortcuts now listed, after the filter, are passed on.
            Dim shortcuts As Shortcut() = lstShortcuts.Items.Cast(Of ListViewItem).Select(Function(item) CType(item.Tag, Shortcut)).ToArray
            AppState.Bridge.PopulateTemplates(lst, shortcuts)
            ' SelectedIndex > 0 rules out both "Current" at index 0 and no choice at -1.
            If frm.ShowDialog(Me) = DialogResult.OK AndAlso lst.SelectedIndex > 0 Then
                AppState.Bridge.ApplyTemplate(CType(lst.SelectedItem, ShortcutsTemplate))
                RefreshShortcuts()
            End If
        End Using
    End Sub

    ''' <summary>
    ''' OK keeps the shortcuts and lays the shortcut buttons out again.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        ' cmdOK's DialogResult closes the dialog with OK once this handler has run.
        AppState.Bridge.SaveSavedShortcuts()
        AppState.Bridge.RefreshAll()
    End Sub

#End Region

    Private Sub timScripts_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timScripts.Tick
        ' The timer starts enabled at 500 ms, so the log is filled twice a second on the UI
        ' thread, whichever page is shown.
        Scripting.Internal.Dispatcher.Console.Fill(txtScriptLog)
    End Sub

End Class
End Namespace
