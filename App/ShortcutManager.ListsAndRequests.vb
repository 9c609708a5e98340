' Provides the shortcut editor's helpers: it fills combo boxes and a list view with inputs,
' channels, display flags and function names, and it finds shortcuts by key or ID. It also moves
' shortcut lists to and from XML and turns name/value requests into shortcuts for the bridge. Two
' lists are shared by these methods, _importedShortcuts and _globalShortcuts. Lookups and exports
' visit them in a fixed order, so which list comes first decides the result. InvokeSync and
' InvokeAsync run delegates on the main form's UI thread, and InvokeSync waits for and reports the
' outcome.
Imports System.Collections.Specialized
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports calneRel

Partial Friend Class ShortcutManager

#Region "Functions"

    ''' <summary>
    ''' Serializes the template with XmlSerializer into a new StreamWriter, which creates the file
    ''' or overwrites an existing one at that path.
    ''' </summary>
    Public Shared Sub SaveTemplate(ByVal filename As String, ByVal ts As ShortcutsTemplate)
        Dim x As XmlSerializer = New XmlSerializer(GetType(ShortcutsTemplate))
        Using writer As StreamWriter = New StreamWriter(filename)
            x.Serialize(writer, ts)
        End Using
    End Sub

#End Region

#Region "Shortcuts"

    ''' <summary>
    ''' The loop adds 302 inputs, numbered -1 to 300, so input i sits at index i + 1; for example
    ''' def = 5 selects index 6. A Guid match wins over def whichever comes first: a later match
    ''' replaces the def selection, and an earlier match leaves SelectedIndex non-negative so the
    ''' def branch is skipped.
    ''' </summary>
    Public Sub FillShortcutInputCombo(ByVal cbo As ComboBox, ByVal def As Integer,
                      ByVal selected As Guid, ByVal cmd As Boolean, Optional exp As Boolean = False, Optional ptz As Boolean = False)
        cbo.Items.Clear()

        Dim ptzInput As ShortcutInput
        cbo.DisplayMember = "Name"
        Dim item As ShortcutInput
        For i As Integer = -1 To 300
            item = New ShortcutInput(i)
            ' With cmd set, the item's key becomes its command's ID so that selected can match
            ' command Guids.
            If cmd Then If item.Command IsNot Nothing Then item.Key = item.Command.ID
            cbo.Items.Add(item)
            If selected <> Guid.Empty AndAlso selected = item.Key Then
                cbo.SelectedItem = item
            ElseIf i = def AndAlso cbo.SelectedIndex = -1 Then
                cbo.SelectedIndex = i + 1
            End If

        Next
        ' Each extra input is inserted at index 1, pushing the earlier ones down. The list
        ' therefore runs -1, -4, -5, -6, -7, 0..., and with exp, -3 goes in at index 1 ahead of
        ' them all.
        If ptz Then
            ptzInput = New ShortcutInput(-7)
            cbo.Items.Insert(1, ptzInput)
            If def = -7 AndAlso cbo.SelectedIndex = -1 Then cbo.SelectedIndex = 1
            ptzInput = New ShortcutInput(-6)
            cbo.Items.Insert(1, ptzInput)
            If def = -6 AndAlso cbo.SelectedIndex = -1 Then cbo.SelectedIndex = 1
            ptzInput = New ShortcutInput(-5)
            cbo.Items.Insert(1, ptzInput)
            If def = -5 AndAlso cbo.SelectedIndex = -1 Then cbo.SelectedIndex = 1
            ptzInput = New ShortcutInput(-4)
            cbo.Items.Insert(1, ptzInput)
            If def = -4 AndAlso cbo.SelectedIndex = -1 Then cbo.SelectedIndex = 1
        End If
        If exp Then
            Dim tmp As Object = New ShortcutInput(-3)
            cbo.Items.Insert(1, tmp)
            If def = -3 AndAlso cbo.SelectedIndex = -1 Then cbo.SelectedIndex = 1
        End If

    End Sub

    ''' <summary>
    ''' Shows the values 1 to 32 while channel is zero-based, so channel 5 selects the entry "6";
    ''' any channel outside 0 to 31 selects the first entry.
    ''' </summary>
    Public Sub FillNumberCombo(ByVal cbo As ComboBox, ByVal channel As Integer)
        cbo.Items.Clear()
        For i As Integer = 0 To 31
            cbo.Items.Add(i + 1)
        Next
        If channel >= 0 And channel <= 31 Then
            cbo.SelectedIndex = channel
        Else
            cbo.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Keeps only the enum entries whose bits all lie inside f. For example, with f holding bits 1
    ''' and 4, a flag of 2 is removed and a flag of 5 is kept. If the current selection is removed,
    ''' the first remaining entry is selected.
    ''' </summary>
    Public Sub FillDisplayFlagsCombo(cbo As ComboBox, ByVal t As ShortcutDisplay, ByVal f As ShortcutDisplay)
        BrowserLauncher.FillEnumComboBox(cbo, t, CInt(t))
        Dim flag As ShortcutDisplay
        ' Walks backwards so that RemoveAt does not shift the indexes still to be visited.
        For i As Integer = cbo.Items.Count - 1 To 0 Step -1
            flag = CType(BrowserLauncher.ParseEnum(CStr(cbo.Items(i)), flag), ShortcutDisplay)
            If f <> (f Or flag) Then cbo.Items.RemoveAt(i)
        Next
        If cbo.SelectedIndex < 0 Then cbo.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Returns the first shortcut with this key. Imported shortcuts are searched before global
    ''' ones, so an imported match hides a global one with the same key; Nothing means no match.
    ''' </summary>
    Public Function FindByKey(ByVal result As vMixKeys) As Shortcut
        Dim found As Shortcut
        For Each sc As Shortcut In _importedShortcuts
            If sc.Key = result Then
                found = sc
                Return found
            End If
        Next
        For Each sc As Shortcut In _globalShortcuts
            If sc.Key = result Then
                found = sc
                Return found
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Compares the ID's ToString form with id as an exact string, so id must use the same format
    ''' and case; imported shortcuts are searched first, as in FindByKey.
    ''' </summary>
    Public Function FindById(ByVal id As String) As Shortcut
        Dim found As Shortcut
        For Each sc As Shortcut In _importedShortcuts
            If sc.ID.ToString = id Then
                found = sc
                Return found
            End If
        Next
        For Each sc As Shortcut In _globalShortcuts
            If sc.ID.ToString = id Then
                found = sc
                Return found
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the ShortcutFunction names in alphabetical order rather than in declaration order.
    ''' </summary>
    Private Function GetFunctionNames() As String()
        Dim list As New List(Of String)
        For Each x As ShortcutFunction In [Enum].GetValues(GetType(ShortcutFunction))
            list.Add(x.ToString)
        Next
        list.Sort()
        Return list.ToArray()
    End Function

    ''' <summary>
    ''' Adds the effects in enum order, then the sorted function names. If a name appears in both,
    ''' the later entry ends up selected. If nothing matches, the combo, having been cleared, has no
    ''' selection.
    ''' </summary>
    Public Sub FillEffectCombo(ByVal cbo As ComboBox, ByVal selected As String)
        cbo.Items.Clear()
        Dim effectIndex As Integer
        For Each effect As TransitionEffect In [Enum].GetValues(GetType(TransitionEffect))
            effectIndex = cbo.Items.Add(effect.ToString)
            If effect.ToString = selected Then cbo.SelectedIndex = effectIndex
        Next
        Dim functions As String() = GetFunctionNames()
        Dim functionIndex As Integer
        For Each x As String In functions
            functionIndex = cbo.Items.Add(x.ToString)
            If x.ToString = selected Then cbo.SelectedIndex = functionIndex
        Next
    End Sub

    ''' <summary>
    ''' Builds the names in the same order as FillEffectCombo, so each position here matches an
    ''' index in that combo.
    ''' </summary>
    Public Function GetEffectNames() As String()
        Dim names As New List(Of String)
        For Each x As TransitionEffect In [Enum].GetValues(GetType(TransitionEffect))
            names.Add(x.ToString)
        Next
        Dim effects As String() = GetFunctionNames()
        For Each x As String In effects
            names.Add(x)
        Next
        Return names.ToArray
    End Function

    ''' <summary>
    ''' Fills the list view from the strings in cbo, grouping each by its function category. A
    ''' category of "All" shows every item; any other value keeps only items whose category name
    ''' equals it exactly.
    ''' </summary>
    Public Sub FillShortcutListView(ByVal cbo As ComboBox, ByVal lvw As ListView, ByVal selected As String,
                      ByVal category As String)
        lvw.Items.Clear()
        For Each x As ShortcutFunctionCategory In [Enum].GetValues(GetType(ShortcutFunctionCategory))
            ' Groups are keyed by category name, so the lookup below finds each item's group by
            ' that name.
            lvw.Groups.Add(x.ToString, x.ToString)
        Next
        Dim items As New List(Of ListViewItem)
        Dim attr As ShortcutFunctionAttribute
        ' Each combo item is read as a string and its category comes from
        ' ShortcutFunctionAttribute.
        For Each s As String In cbo.Items
            attr = ShortcutFunctionAttribute.GetAttribute(s)
            If category = "All" OrElse attr.Category.ToString = category Then
                Dim lvi As New ListViewItem(s)
                lvi.Group = lvw.Groups(attr.Category.ToString)
                items.Add(lvi)
            End If
        Next
        ' Adds all items in one batch; selection then happens on the items actually in the view.
        lvw.Items.AddRange(items.ToArray)
        For Each xx As ListViewItem In lvw.Items
            If xx.Text = selected Then
                xx.Selected = True
                xx.EnsureVisible()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Only the global shortcuts go into the application setting; imported ones are kept out of it
    ''' and are saved through ExportImportedXml.
    ''' </summary>
    Public Sub SaveSavedShortcuts()
        Dim x As XmlSerializer = New XmlSerializer(_globalShortcuts.GetType)
        Using writer As StringWriter = New StringWriter()
            x.Serialize(writer, _globalShortcuts)
            AppConfig.Default.ShortcutsXML = writer.ToString
        End Using
        AppConfig.Default.Save()
    End Sub

    ''' <summary>
    ''' Replaces the whole imported list with the deserialized one. If deserialization throws, the
    ''' old list stays and RefreshAll is not reached.
    ''' </summary>
    Public Sub LoadImportedShortcuts(ByVal input As String)
        Dim x As XmlSerializer = New XmlSerializer(_importedShortcuts.GetType)
        Using reader As StringReader = New StringReader(input)
            Dim settings As New XmlReaderSettings()
            ' Ignoring DTDs and leaving out a resolver keeps the reader from processing a DTD or
            ' fetching external resources.
            settings.DtdProcessing = DtdProcessing.Ignore
            settings.XmlResolver = Nothing
            Using xmlReader As XmlReader = XmlReader.Create(reader, settings)
                _importedShortcuts = CType(x.Deserialize(xmlReader), List(Of Shortcut))
            End Using
        End Using
        Me.RefreshAll()
    End Sub

    ''' <summary>
    ''' The result is loaded into an XmlDocument and only the root element's markup is returned,
    ''' leaving out the XML declaration the serializer writes.
    ''' </summary>
    Public Function ExportImportedXml() As String
        Dim x As XmlSerializer = New XmlSerializer(_importedShortcuts.GetType)
        Using writer As StringWriter = New StringWriter()
            x.Serialize(writer, _importedShortcuts)
            Dim xml As New XmlDocument
            xml.LoadXml(writer.ToString)
            Return xml.DocumentElement.OuterXml
        End Using
    End Function

    ''' <summary>
    ''' Writes global shortcuts first, then imported ones, as a hand-built element format with one
    ''' attribute per field. This format differs from the XmlSerializer output used for saving and
    ''' importing.
    ''' </summary>
    Public Function ExportShortcutsXml() As String
        Dim list As New List(Of Shortcut)
        list.AddRange(_globalShortcuts)
        list.AddRange(_importedShortcuts)
        Dim xml As New XmlDocument
        Dim root As XmlNode = xml.CreateElement("shortcuts")
        For Each sc As Shortcut In list
            Dim scNode As XmlNode = xml.CreateElement("shortcut")
            Dim att As XmlNode = xml.CreateAttribute("id")
            att.InnerText = sc.ID.ToString
            scNode.Attributes.Append(att)
            att = xml.CreateAttribute("enabled")
            att.InnerText = (Not sc.Disabled).ToString
            scNode.Attributes.Append(att)
            att = xml.CreateAttribute("hidden")
            att.InnerText = sc.ControllerHidden.ToString
            scNode.Attributes.Append(att)
            att = xml.CreateAttribute("key")
            att.InnerText = sc.Key.ToString
            scNode.Attributes.Append(att)
            att = xml.CreateAttribute("function")
            att.InnerText = sc.Function
            scNode.Attributes.Append(att)
            att = xml.CreateAttribute("input")
            att.InnerText = sc.GetAPIName()
            scNode.Attributes.Append(att)
            att = xml.CreateAttribute("title")
            att.InnerText = sc.Title
            scNode.Attributes.Append(att)
            att = xml.CreateAttribute("description1")
            att.InnerText = sc.Description1
            scNode.Attributes.Append(att)
            att = xml.CreateAttribute("description2")
            att.InnerText = sc.Description2
            scNode.Attributes.Append(att)
            att = xml.CreateAttribute("value")
            att.InnerText = sc.StaticValue
            scNode.Attributes.Append(att)
            att = xml.CreateAttribute("mix")
            att.InnerText = sc.Mix.ToString()
            scNode.Attributes.Append(att)
            att = xml.CreateAttribute("duration")
            att.InnerText = sc.Duration.ToString()
            scNode.Attributes.Append(att)
            ' MIDI keys add channel and note, and add a value only when MIDIValueEnabled is set.
            ' Other keys whose enum name contains "joystick" (a case-sensitive match) add the
            ' joystick index and button instead.
            Select Case sc.Key
                Case vMixKeys.MIDIControlChange, vMixKeys.MIDINoteOff, vMixKeys.MIDINoteOn
                    att = xml.CreateAttribute("midiChannel")
                    att.InnerText = sc.MIDIChannel.ToString
                    scNode.Attributes.Append(att)
                    att = xml.CreateAttribute("midiNote")
                    att.InnerText = sc.MIDINote.ToString
                    scNode.Attributes.Append(att)
                    If sc.MIDIValueEnabled Then
                        att = xml.CreateAttribute("midiValue")
                        att.InnerText = sc.MIDIValue.ToString
                        scNode.Attributes.Append(att)
                    End If
                Case Else
                    If sc.Key.ToString.Contains("joystick") Then
                        att = xml.CreateAttribute("joystickIndex")
                        att.InnerText = sc.JSIndex.ToString
                        scNode.Attributes.Append(att)
                        att = xml.CreateAttribute("joystickButton")
                        att.InnerText = sc.JSButton.ToString
                        scNode.Attributes.Append(att)
                    End If
            End Select

            att = xml.CreateAttribute("displayType")
            att.InnerText = sc.DisplayType.ToString
            scNode.Attributes.Append(att)
            att = xml.CreateAttribute("displayValue")
            att.InnerText = sc.DisplayValue
            scNode.Attributes.Append(att)
            root.AppendChild(scNode)
        Next
        ' No XML declaration is added, so OuterXml is just the shortcuts element.
        xml.AppendChild(root)
        Return xml.OuterXml
    End Function

    ''' <summary>
    ''' Matches enum names ignoring case. A null or unmatched string returns False and leaves effect
    ''' unchanged.
    ''' </summary>
    Public Shared Function TryParseTransitionEffect(ByVal str As String, ByRef effect As TransitionEffect) As Boolean
        For Each x As TransitionEffect In [Enum].GetValues(GetType(TransitionEffect))
            If str IsNot Nothing AndAlso str.ToLower = x.ToString.ToLower Then
                effect = x
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Matches ignoring case and falls back to the ShortcutFunction with value 0 when nothing
    ''' matches; str must not be null, since ToLower is called on it.
    ''' </summary>
    Public Shared Function ParseShortcutFunction(ByVal str As String) As ShortcutFunction
        For Each x As ShortcutFunction In [Enum].GetValues(GetType(ShortcutFunction))
            If str.ToLower = x.ToString.ToLower Then

                Return x
            End If
        Next
        Return CType(0, ShortcutFunction)
    End Function

    ''' <summary>
    ''' BeginInvoke queues the delegate on the UI thread and returns at once, so its result or any
    ''' error is not observed here.
    ''' </summary>
    Private Sub InvokeAsync(ByVal sub_ As System.Delegate)
        AppHost.MainForm.BeginInvoke(New NotifyCallback(Sub() sub_.DynamicInvoke()))
    End Sub

    ''' <summary>
    ''' Handles a request in two ways. A SetFader request with a numeric Value goes straight to the
    ''' channels. Every other request, and a SetFader whose Value does not parse, becomes a Shortcut
    ''' that is passed to the bridge.
    ''' </summary>
    Public Function HandleRequest(collection As NameValueCollection) As Boolean
        Dim func = collection.Get("Function")
        Dim value As Integer
        If func = "SetFader" Then
            value = 0
            If Integer.TryParse(collection.Item("Value"), value) Then
                AppState.Channels.SetFader(value)
                Return True
            End If
        End If

        Dim input = collection.Get("Input")
        Dim durationStr = collection.Get("Duration")
        Dim selectedIndexStr = collection.Get("SelectedIndex")
        Dim selectedName = collection.Get("SelectedName")
        Dim valueStr = collection.Get("Value")
        Dim mixStr = collection.Get("Mix")
        Dim channelStr = collection.Get("Channel")
        Dim duration As Integer = 0
        Dim selectedIndex As Integer = 0
        Dim mix As Integer = 0
        ' TryParse leaves 0 when a field is missing or not an integer, so Duration, SelectedIndex
        ' and Mix default to 0.
        Integer.TryParse(durationStr, duration)
        Integer.TryParse(selectedIndexStr, selectedIndex)
        Integer.TryParse(mixStr, mix)

        ' The request never carries a key, so the shortcut is given vMixKeys.A; Value stays a raw
        ' string and Channel maps to a replay channel.
        Dim sc As Shortcut = New Shortcut
        sc.Key = vMixKeys.A
        sc.[Function] = func
        sc.Duration = duration
        sc.Input = ShortcutInput.Parse(input)
        sc.SelectedName = selectedName
        sc.SelectedIndex = selectedIndex
        sc.Value = valueStr
        sc.Mix = mix
        sc.ReplayChannel = ParseReplayChannel(channelStr)
        Return AppState.Bridge.ProcessShortcut(sc, False)
    End Function

    ''' <summary>
    ''' Needs an exact, case-sensitive enum name and returns vMixKeys.None otherwise.
    ''' </summary>
    Public Shared Function ParseVMixKey(str As String) As vMixKeys
        For Each x As vMixKeys In [Enum].GetValues(GetType(vMixKeys))
            If x.ToString = str Then
                Return x
            End If
        Next
        Return vMixKeys.None
    End Function

    ''' <summary>
    ''' "a" or "A" gives channel A and "b" or "B" gives channel B; any other string, or null, gives
    ''' Current.
    ''' </summary>
    Public Shared Function ParseReplayChannel(str As String) As ReplayChannelType
        If str IsNot Nothing Then
            If str.ToLower = "a" Then
                ParseReplayChannel = ReplayChannelType.A
            ElseIf str.ToLower = "b" Then
                ParseReplayChannel = ReplayChannelType.B
            Else
                ParseReplayChannel = ReplayChannelType.Current
            End If
        Else
            ParseReplayChannel = ReplayChannelType.Current
        End If
    End Function

    ''' <summary>
    ''' The delegate's return value is cast to Exception, so it must return an Exception or Nothing,
    ''' and a returned Exception is thrown to the caller. Off the UI thread the call is posted with
    ''' BeginInvoke and waits at most 20000 ms (20 seconds); a timeout throws VMIXException with
    ''' TIMED_OUT. On the UI thread the delegate runs directly.
    ''' </summary>
    Public Sub InvokeSync(ByVal sub_ As System.Delegate)
        Dim err As Exception = Nothing
        If AppHost.MainForm.InvokeRequired Then
            Dim ar As IAsyncResult = AppHost.MainForm.BeginInvoke(New NotifyCallback(Sub() err = CType(sub_.DynamicInvoke(), Exception)))
            ' The wait handle is signalled only after the posted delegate finishes, so err holds
            ' its result when it is read.
            If ar.AsyncWaitHandle.WaitOne(20000) Then
                If err Is Nothing Then
                    Return
                End If
                Throw err
            Else
                Throw New VMIXException(VMIXError.TIMED_OUT, "ES", Nothing)
            End If
        End If
        err = CType(sub_.DynamicInvoke(), Exception)
        If err IsNot Nothing Then Throw err
    End Sub

#End Region

End Class
