Imports System.Diagnostics

''' <summary>
''' Tests that drive the program's forms in process: each test shows a form, sets its controls,
''' clicks buttons with PerformClick, then checks the form, the shared app state or what was written
''' to the trace.
''' </summary>
Public Class ScreenTests

    ''' <summary>
    ''' Collects what the program writes to the trace (the error display writes each error there).
    ''' </summary>
    Private Class TraceLog
        Inherits TraceListener
        ''' <summary>
        ''' Every Write and WriteLine message lands here in arrival order; ErrorsShownBy returns
        ''' this same list, not a copy.
        ''' </summary>
        Public ReadOnly Lines As New List(Of String)
        Public Overrides Sub Write(message As String)
            Lines.Add(message)
        End Sub
        Public Overrides Sub WriteLine(message As String)
            Lines.Add(message)
        End Sub
    End Class

    ''' <summary>
    ''' Runs the action while a timer closes every window it opens (message boxes, modal dialogs),
    ''' and returns those windows; seen looks at each one before it closes.
    ''' </summary>
    Private Shared Function CloseOpenedWindows(action As Action, Optional seen As Action(Of Form) = Nothing) As List(Of Form)
        ' Snapshot of the forms open before the action, so the timer closes only windows the
        ' action opened and never the form under test.
        Dim before As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form))
        Dim opened As New List(Of Form)
        ' This is the Windows Forms timer (it has Tick and Interval), so Tick runs on the UI
        ' thread only while messages are pumped, such as inside the modal loop of a message box or
        ' ShowDialog. If the action pumps no messages, nothing is closed and the list comes back
        ' empty.
        Using t As New Timer With {.Interval = 300}
            AddHandler t.Tick, Sub()
                                   ' ToList copies the collection first because closing a form
                                   ' changes Application.OpenForms while the loop runs.
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       ' The Visible check skips forms that were created but not
                                       ' yet shown.
                                       If Not before.Contains(f) AndAlso f.Visible Then
                                           opened.Add(f)
                                           ' seen runs before Close so the caller can still read
                                           ' the window's controls and selection.
                                           If seen IsNot Nothing Then seen(f)
                                           f.Close()
                                       End If
                                   Next
                               End Sub
            t.Start()
            ' The action runs synchronously, and any window it opens stays up for at most about
            ' one 300 ms interval.
            action()
            t.Stop()
        End Using
        Return opened
    End Function

    ''' <summary>
    ''' Runs the action and returns the errors the error display wrote meanwhile; its message boxes
    ''' are closed.
    ''' </summary>
    Private Shared Function ErrorsShownBy(action As Action) As List(Of String)
        Dim log As New TraceLog
        ' Trace.Listeners is global, so the Finally removes the listener even when the action
        ' throws; otherwise later tests would keep writing into this log.
        Trace.Listeners.Add(log)
        Try
            CloseOpenedWindows(action)
        Finally
            Trace.Listeners.Remove(log)
        End Try
        ' The list holds everything traced during the action, not only errors, so the tests check
        ' it with Contains.
        Return log.Lines
    End Function

    <Fact>
    Public Sub ProfileNameRefusesAnEmptyName()
        Using f As New frmProfileName
            f.Show()
            ' With the name box still empty, OK must trace the error and leave the form open
            ' without an OK result.
            Dim errors = ErrorsShownBy(Sub() f.OK_Button.PerformClick())
            Assert.Contains(errors, Function(l) l.Contains("Name cannot be empty."))
            Assert.True(f.Visible)
            Assert.NotEqual(DialogResult.OK, f.DialogResult)

            ' The same click succeeds once the name is not empty.
            f._txtName.Text = "Studio A"
            f.OK_Button.PerformClick()
            Assert.Equal(DialogResult.OK, f.DialogResult)
        End Using
    End Sub

    <Fact>
    Public Sub DelaySetsTheDelayFromTheSliderAndFromTheTextBox()
        ' Delay is stored in units of 10,000 per millisecond, as the asserts below show: 500 ms
        ' gives 5,000,000 and 1200 ms gives 12,000,000.
        Dim dg As New AudioDelayFilter With {.Delay = TimeUtility.MillisecondsToTime(250)}
        Using f As New frmDelay With {.DelayFilter = dg}
            f.Show()
            ' The form loads the filter's delay into the slider in milliseconds.
            Assert.Equal(250, f.tDelay.Value)

            ' Slider and text box update each other, and each change is written straight to the
            ' filter.
            f.tDelay.Value = 500
            Assert.Equal("500", f.txtDelay.Text)
            Assert.Equal(5000000L, dg.Delay)

            f.txtDelay.Text = "1200"
            Assert.Equal(1200, f.tDelay.Value)
            Assert.Equal(12000000L, dg.Delay)

            ' Out of range or not a number: the slider and the delay keep their values.
            f.txtDelay.Text = "2500"
            f.txtDelay.Text = "abc"
            Assert.Equal(1200, f.tDelay.Value)
            Assert.Equal(12000000L, dg.Delay)

            ' Reset writes zero straight to the filter.
            f.cmdReset.PerformClick()
            Assert.Equal(0L, dg.Delay)
        End Using
    End Sub

    <Fact>
    Public Sub PlayListOpenListsSavedPlayListsAndLoadsTheChosenOne()
        ' CurrentDoc is shared global state, so the test replaces it with a fresh collection
        ' before building the form.
        CurrentDoc = New PlayListCollection
        CurrentDoc.PlayLists.Add(New PlayList With {.Name = "Morning"})
        CurrentDoc.PlayLists.Add(New PlayList With {.Name = "Evening"})
        Dim changed As Boolean = False
        ' The handler records whether choosing a playlist raises PropertiesChanged.
        AddHandler CurrentDoc.PropertiesChanged, Sub() changed = True

        ' There is no Using here because OK is expected to close the form, as the last assert
        ' checks.
        Dim f As New frmPlayListOpen
        f.Show()
        ' The list shows the playlist names in collection order.
        Assert.Equal(New Object() {"Morning", "Evening"}, f.lstItems.Items.Cast(Of Object).ToArray())
        f.lstItems.SelectedItem = "Evening"
        f.cmdOK.PerformClick()
        ' "Evening" is at index 1, so that exact object must become the current playlist.
        Assert.Same(CurrentDoc.PlayLists(1), CurrentDoc.CurrentPlayList)
        Assert.True(changed)
        Assert.False(f.Visible)
    End Sub

    <Fact>
    Public Sub PlayListOpenShowsAnErrorAndStaysOpenWhenThePlayListIsGone()
        CurrentDoc = New PlayListCollection
        CurrentDoc.PlayLists.Add(New PlayList With {.Name = "Morning"})
        Using f As New frmPlayListOpen
            f.Show()
            f.lstItems.SelectedIndex = 0
            ' Clearing after the selection leaves the chosen name pointing at nothing, which
            ' drives OK down its lookup-failure path.
            CurrentDoc.PlayLists.Clear()
            Dim errors = ErrorsShownBy(Sub() f.cmdOK.PerformClick())
            Assert.Contains(errors, Function(l) l.Contains("PlayList could not be found."))
            ' The fresh collection starts with no current playlist, and the failed OK must not set
            ' one.
            Assert.Null(CurrentDoc.CurrentPlayList)
            Assert.True(f.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub DesktopCaptureChecksItsNumbers()
        Using f As New frmDesktopCapture
            ' These properties are set before Show because the form reads them while loading; txtW
            ' shows the width 640.
            f.SelectedRect = New Rectangle(10, 20, 640, 360)
            f.SelectableScreens = {New Rectangle(0, 0, 1920, 1080)}
            f.Parameters = New cIPCInputDesktopCapture
            f.Show()
            Assert.Equal("640", f.txtW.Text)

            f.txtH.Text = "tall"
            Dim errors = ErrorsShownBy(Sub() f.cmdOK.PerformClick())
            Assert.Contains(errors, Function(l) l.Contains("Height must be a number."))
            Assert.Equal(DialogResult.None, f.DialogResult)

            f.txtH.Text = "480"
            ' Zero is numeric, yet it gets the FPS message, so the check rejects zero as well as
            ' text.
            f.txtFPS.Text = "0"
            errors = ErrorsShownBy(Sub() f.cmdOK.PerformClick())
            Assert.Contains(errors, Function(l) l.Contains("FPS must be a number."))
            Assert.Equal(DialogResult.None, f.DialogResult)

            f.txtFPS.Text = "30"
            f.cmdOK.PerformClick()
            Assert.Equal(DialogResult.OK, f.DialogResult)
            ' OK writes the new height 480 back while keeping X, Y and width.
            Assert.Equal(New Rectangle(10, 20, 640, 480), f.SelectedRect)
        End Using
    End Sub

    <Fact>
    Public Sub PlaylistItemDialogShowsAnItemAndOkWritesItBack()
        ' The dialog needs AppState.Channels; it is created once and then shared by later tests.
        If AppState.Channels Is Nothing Then AppState.Channels = New InputSwitcher(Nothing)
        ' A position of -1 second shows as no starting position (checkbox cleared), and
        ' DisplayType 1 shows as "PictureInPicture".
        Dim item As New PlaylistItem With {.Duration = New TimeSpan(0, 1, 30), .Position = TimeSpan.FromSeconds(-1), .Transition = TransitionEffect.Wipe,
                                           .TransitionDuration = TimeSpan.FromMilliseconds(750), .DisplayType = 1}
        Using f As New PlaylistItemDialog With {.Item = item}
            f.Show()
            ' The duration is shown as the time of day in a date picker.
            Assert.Equal(New TimeSpan(0, 1, 30), f.DurationPicker.Value.TimeOfDay)
            Assert.False(f.StartingPositionCheckBox.Checked)
            Assert.Equal("Wipe", f.TransitionComboBox.SelectedItem)
            Assert.Equal("750", f.TransitionDurationTextBox.Text)
            Assert.Equal("PictureInPicture", f.DisplayTypeComboBox.SelectedItem)

            f.StartingPositionCheckBox.Checked = True
            ' Only the time of day counts, so Today plus 20 seconds becomes a position of 20
            ' seconds.
            f.PositionPicker.Value = Today.AddSeconds(20)
            ' Choosing "Stinger2" sets Stinger to 2 after OK, while Transition stays Wipe.
            f.TransitionComboBox.SelectedItem = "Stinger2"
            f.DisplayTypeComboBox.SelectedIndex = 0
            f.TransitionDurationTextBox.Text = "soon"
            Dim errors = ErrorsShownBy(Sub() f.OkButton.PerformClick())
            Assert.Contains(errors, Function(l) l.Contains("Duration is not a number"))
            Assert.Equal(DialogResult.None, f.DialogResult)
            ' The failed OK writes nothing back, so Stinger is still 0.
            Assert.Equal(0, item.Stinger)

            f.TransitionDurationTextBox.Text = "500"
            f.OkButton.PerformClick()
            Assert.Equal(DialogResult.OK, f.DialogResult)
        End Using
        ' The item is the caller's object, so it can be checked after the dialog is disposed.
        Assert.Equal(TimeSpan.FromSeconds(20), item.Position)
        Assert.Equal(TimeSpan.FromMilliseconds(500), item.TransitionDuration)
        Assert.Equal(TransitionEffect.Wipe, item.Transition)
        Assert.Equal(2, item.Stinger)
        Assert.Equal(0, item.DisplayType)
    End Sub

    <Fact>
    Public Sub InputSettingsLoadsWithItsMenuShowingOnePage()
        Using f As New frmInputSettings
            f.Show()
            ' DoEvents runs the messages queued during Show before the checks.
            Application.DoEvents()
            Assert.Same(f.SettingsMenu, f.tMenu)
            Assert.Equal("pGeneral", f.pGeneral.Name)
            Assert.True(f.pGeneral.Visible)
            Assert.False(f.pColorKey.Visible)

            ' Index 2 selects the color key page, and only one page panel is visible at a time.
            f.tMenu.SelectedIndex = 2
            Assert.True(f.pColorKey.Visible)
            Assert.False(f.pGeneral.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub AudioSettingsLoads()
        ' Only checks that the window opens and has its title.
        Using f As New frmAudioSettings
            f.Show()
            Application.DoEvents()
            Assert.True(f.Visible)
            Assert.Equal("Audio Settings", f.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ExternalOutputSettingsOpensTheSettingsWindowAtItsPage()
        Dim main As New frmmain()
        main.Show()
        Dim asked As String = Nothing, page As String = Nothing
        Dim rows As New List(Of String)
        ' The menu item opens frmSettings from inside the action. The callback reads it before the
        ' timer closes it, and CType assumes it is the only new window.
        CloseOpenedWindows(Sub() main.SettingsToolStripMenuItem.PerformClick(),
                           Sub(f)
                               Dim settings As frmSettings = CType(f, frmSettings)
                               asked = settings.SelectedMenu
                               page = CStr(settings.SettingsMenu.SelectedItem)
                               ' Labels are read only when the grid panel is the page on show.
                               If settings.GridPanel.Visible AndAlso Not settings.pShortcuts.Visible Then
                                   rows = settings.GridPanel.Controls.OfType(Of Label).Select(Function(l) l.Text).ToList
                               End If
                           End Sub)
        main.Close()
        Assert.Equal("Outputs / NDI / SRT", page)
        Assert.Equal(asked, page)
        ' The page must list "Output 1" through "Output 9" in order.
        Assert.Equal(Enumerable.Range(1, 9).Select(Function(i) "Output " & i), rows)
    End Sub

    ''' <summary>
    ''' The settings window at its Shortcuts page over a new store that holds these shortcuts.
    ''' </summary>
    Private Shared Function ShortcutsPage(ParamArray shortcuts As calneRel.Shortcut()) As frmSettings
        ' Clearing the stored XML lets the new store start with only the template's shortcuts.
        Global.My.MySettings.Default.ShortcutsXML = ""
        If AppState.Channels Is Nothing Then AppState.Channels = New InputSwitcher(Nothing)
        AppState.Bridge = New ShortcutManager()
        AppState.Bridge.ApplyTemplate(New ShortcutsTemplate With {.Name = "t", .Shortcuts = shortcuts})
        Dim f As New frmSettings With {.SelectedMenu = "Shortcuts"}
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Private Shared Function Listed(f As frmSettings) As calneRel.Shortcut()
        ' Each row's Tag holds its Shortcut object, so the helpers read the list's order and
        ' identities directly.
        Return f.lstShortcuts.Items.Cast(Of ListViewItem).Select(Function(item) CType(item.Tag, calneRel.Shortcut)).ToArray
    End Function

    Private Shared Function Values(f As frmSettings) As String()
        Return Listed(f).Select(Function(sc) sc.StaticValue).ToArray
    End Function

    Private Shared Function NewShortcut(key As vMixKeys, value As String) As calneRel.Shortcut
        ' All test shortcuts share one function and differ only by key and value.
        Return New calneRel.Shortcut With {.Key = key, .Function = "SetDynamicValue1", .StaticValue = value}
    End Function

    <Fact>
    Public Sub ShortcutsPageMovesAndDuplicatesAndOKKeepsThem()
        Dim a As calneRel.Shortcut = NewShortcut(vMixKeys.F5, "a")
        Dim b As calneRel.Shortcut = NewShortcut(vMixKeys.F6, "b")
        Using f As frmSettings = ShortcutsPage(a, b)
            Assert.True(f.pShortcuts.Visible)
            ' Selecting "a" and moving it down gives b, a; the clone then copies the selected "a"
            ' to give b, a, a.
            f.lstShortcuts.Items(0).Selected = True
            f.cmdDown.PerformClick()
            f.cmdCloneShortcut.PerformClick()
            Assert.Equal({"b", "a", "a"}, Values(f))
            ' OK saves the list to the settings; the block below reads it back through a new
            ' store.
            f.cmdOK.PerformClick()
        End Using

        ' the store reloads from the settings, as at the next start
        AppState.Bridge = New ShortcutManager()
        Using f As New frmSettings With {.SelectedMenu = "Shortcuts"}
            f.Show()
            Dim ids As Guid() = Listed(f).Select(Function(sc) sc.ID).ToArray
            Assert.Equal({"b", "a", "a"}, Values(f))
            ' After reloading, the moved shortcuts keep their IDs, while the clone has an ID of
            ' its own.
            Assert.Equal({b.ID, a.ID}, ids.Take(2))
            Assert.NotEqual(a.ID, ids(2))
        End Using
    End Sub

    <Fact>
    Public Sub ShortcutsPageRemovesTheSelectedAndNothingWithoutASelection()
        Using f As frmSettings = ShortcutsPage(NewShortcut(vMixKeys.F5, "a"), NewShortcut(vMixKeys.F6, "b"))
            ' Selects "b", the second row.
            f.lstShortcuts.Items(1).Selected = True
            f.cmdRemoveShortcut.PerformClick()
            Assert.Equal({"a"}, Values(f))
            ' After removal nothing is selected, so the Up and Remove clicks below act on nothing
            ' and the list stays {"a"}.
            Assert.Empty(f.lstShortcuts.SelectedItems)
            f.cmdUp.PerformClick()
            f.cmdRemoveShortcut.PerformClick()
            Assert.Equal({"a"}, Values(f))
        End Using
    End Sub

End Class
