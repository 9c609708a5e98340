' Keeps two ordered shortcut lists, imported entries (emptied by ClearProfile) and global ones,
' and builds desktop buttons, web-remote HTML, button images, list-view rows and template choices
' from them, reading the imported list first in each builder. The global list is filled in the
' constructor from application settings, either from tab-separated default lines or from
' serialized XML, and RefreshAll then relays and announces the result. Four dynamic input slots
' with matching string values are written to and read back from XML, and SetInput dispatches a
' change to any panel that gains or loses a slot. Static button images are resized once and cached
' in memory by the id the caller asked for.
Imports System.Web
Imports System.Xml.Serialization
Imports System.IO
Imports System.Text
Imports System.Xml
Imports calneRel

Partial Friend Class ShortcutManager


    Public Const ImageCacheLimit As Integer = 20000


    ''' <summary>
    ''' Global shortcuts; LoadShortcuts replaces this whole list object when it deserializes
    ''' settings XML, so other code must not hold a reference to it across a reload.
    ''' </summary>
    Private _globalShortcuts As List(Of Shortcut) = New List(Of Shortcut)

    ''' <summary>
    ''' Imported shortcuts; every builder reads these before the global list, so they win where the
    ''' two clash.
    ''' </summary>
    Private _importedShortcuts As List(Of Shortcut) = New List(Of Shortcut)

    ''' <summary>
    ''' Tab separates the fields of each default shortcut line read by LoadShortcuts.
    ''' </summary>
    Private _fieldSeparator As String = vbTab

    Private _hasChanges As Boolean = False
    Private _activeInputIndex As Integer = 0


    ' in-memory cached button data
    Private _imageCache As New Dictionary(Of String, Byte()) ' key=button ID, data=thumbnail bytes

    ''' <summary>
    ''' Sizes both _inputs and _values, so valid slot indexes are 0 to 3.
    ''' </summary>
    Private Const InputCount As Integer = 4 ' max number of dynamic input/values

    ' dynamic input values for web remote
    Private _inputs(InputCount - 1) As ShortcutInput
    Private _values(InputCount - 1) As String

    Public Const ThumbnailWidth As Integer = 150
    Public Const ThumbnailHeight As Integer = 86
    Public Const ButtonGridWidth As Integer = 72
    Public Const ButtonGridHeight As Integer = 72
    Public Const IconSize As Integer = 32

    Public Sub New()

        ' Shortcuts are loaded before the handler is attached, so loading does not trigger
        ' OnInputsChanged.
        LoadShortcuts()

        ' Each later InputsChanged event from AppState.Channels reaches OnInputsChanged.
        AddHandler AppState.Channels.InputsChanged, AddressOf OnInputsChanged

    End Sub

    ''' <summary>
    ''' Recaptions the buttons and calls ClearImageCache before NotifyUpdate, so the web remote is
    ''' marked changed only after both steps have run.
    ''' </summary>
    Private Sub OnInputsChanged(
        ByVal sender As Object,
        ByVal e As EventArgs
    )

        UpdateButtonCaptions()
        ClearImageCache()
        NotifyUpdate()
    End Sub


    ' shortcut events
    Friend Sub RefreshAll()
        ' Rebuilds the buttons, marks the web remote changed, then raises the shortcut-changed and
        ' controller-changed notices, in that order.
        RelayoutButtons()
        NotifyUpdate()
        StartupHelper.RaiseShortcutsChanged()
        ResetHelper.RaiseControllersChanged()
    End Sub
    ' shortcut events used by app
    Protected Sub NotifyUpdate()
        ' Does nothing until the host and its WebRemote member exist.
        If AppState.Host IsNot Nothing AndAlso AppState.Host.WebRemote IsNot Nothing Then
            AppState.Host.WebRemote.MarkChanged()
        End If
    End Sub

    ''' <summary>
    ''' Returns Nothing for an empty slot; an index outside 0 to 3 throws because the array is
    ''' indexed directly.
    ''' </summary>
    Public Function GetInputHandle(ByVal index As Integer) As CallPanelBase
        Dim input As ShortcutInput = _inputs(index)
        If input IsNot Nothing Then
            Return input.GetInput(False)
        End If
        Return Nothing
    End Function


    ''' <summary>
    ''' Returns the raw slot value, which may be Nothing for a slot never loaded; the index must be
    ''' 0 to 3.
    ''' </summary>
    Public Function GetValue(ByVal index As Integer) As String
        Return _values(index)
    End Function


#Region "XML serialisation"


    ''' <summary>
    ''' The given node must belong to a document, because its OwnerDocument creates the children; it
    ''' receives input1 to input4 and then value1 to value4, with empty elements for empty slots.
    ''' </summary>
    Public Sub WriteInputsTo(ByVal xmlNode As XmlNode)
        Dim doc As XmlDocument = xmlNode.OwnerDocument

        For i As Integer = 0 To _inputs.Length - 1
            Dim node As XmlNode = doc.CreateElement(("input" & (i + 1)))
            Dim input As ShortcutInput = _inputs(i)
            If input IsNot Nothing Then
                node.InnerText = input.ToString
            Else
                node.InnerText = ""
            End If
            xmlNode.AppendChild(node)
        Next

        For i As Integer = 0 To _values.Length - 1
            Dim node As XmlNode = doc.CreateElement(("value" & (i + 1)))
            Dim value As String = _values(i)
            If Not String.IsNullOrEmpty(value) Then
                node.InnerText = value
            Else
                node.InnerText = ""
            End If
            xmlNode.AppendChild(node)
        Next
    End Sub


    ''' <summary>
    ''' Produces a Dynamic root holding four interleaved DynamicInput and DynamicValue pairs, slot 0
    ''' first; LoadDynamic relies on this order, because it matches elements to slots by their
    ''' position among elements of the same name.
    ''' </summary>
    Public Function SerializeDynamic() As String
        Dim doc As XmlDocument = New XmlDocument()

        Dim root As XmlNode = doc.CreateElement("Dynamic")

        For j As Integer = 0 To _inputs.Length - 1
            Dim node As XmlNode = doc.CreateElement("DynamicInput")
            If _inputs(j) IsNot Nothing Then
                node.InnerText = _inputs(j).ToString
            Else
                node.InnerText = ""
            End If
            root.AppendChild(node)

            node = doc.CreateElement("DynamicValue")
            If Not String.IsNullOrEmpty(_values(j)) Then
                node.InnerText = _values(j)
            Else
                node.InnerText = ""
            End If
            root.AppendChild(node)
        Next

        doc.AppendChild(root)

        Return doc.OuterXml
    End Function

    ''' <summary>
    ''' Remembers the panel handle before the change so that, when the handle object differs
    ''' afterwards, the old panel is sent a DynamicInputChange with False and the new one with True,
    ''' each carrying the slot index as text; if the same handle results, nothing is dispatched.
    ''' </summary>
    Private Sub SetInput(ByVal index As Integer, ByVal value As String)
        Dim oldHandle As CallPanelBase = GetInputHandle(index)

        Dim input As ShortcutInput
        If Not String.IsNullOrEmpty(value) Then
            input = ShortcutInput.Parse(value)
            ' Dynamic inputs are not kept in a slot, so parsing one clears that slot just as an
            ' empty value does.
            If input.IsDynamic() Then
                _inputs(index) = Nothing
            Else
                _inputs(index) = input
            End If
        Else
            _inputs(index) = Nothing
        End If

        Dim newHandle As CallPanelBase = GetInputHandle(index)

        If Not ReferenceEquals(oldHandle, newHandle) Then
            If oldHandle IsNot Nothing Then
                ChangeDispatcher.Dispatch(oldHandle, New DynamicInputChange("DynamicInput", index.ToString, False))
            End If
            If newHandle IsNot Nothing Then
                ChangeDispatcher.Dispatch(newHandle, New DynamicInputChange("DynamicInput", index.ToString, True))
            End If
        End If


    End Sub

    ''' <summary>
    ''' An empty string leaves all slots untouched, and slots beyond the number of elements present
    ''' keep their old contents; the XML must hold at most four elements of each name, since a fifth
    ''' would index past the arrays.
    ''' </summary>
    Public Sub LoadDynamic(ByVal xml As String)
        If Not String.IsNullOrEmpty(xml) Then
            Dim doc As XmlDocument = New XmlDocument()
            ' With no resolver, LoadXml does not fetch external resources that the document refers
            ' to.
            doc.XmlResolver = Nothing
            doc.LoadXml(xml)
            Dim root As XmlNode = doc.DocumentElement
            If root IsNot Nothing Then

                Dim index As Integer = 0
                ' Each DynamicInput goes through SetInput so that panels hear about the change,
                ' whereas values below are simply stored.
                For Each node As XmlNode In root.SelectNodes("DynamicInput")
                    SetInput(index, node.InnerText)
                    index = index + 1
                Next
                index = 0
                For Each node As XmlNode In root.SelectNodes("DynamicValue")
                    If Not String.IsNullOrEmpty(node.InnerText) Then
                        _values(index) = node.InnerText
                    Else
                        _values(index) = ""
                    End If
                    index = index + 1
                Next
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Returns enabled thumbnail shortcuts, imported ones first; a shortcut held in both lists
    ''' appears twice.
    ''' </summary>
    Public Function GetThumbnailShortcuts() As Shortcut()
        Dim imported As IEnumerable(Of Shortcut) = From item In _importedShortcuts Where Not item.Disabled AndAlso item.DisplayType = ShortcutDisplay.Thumbnail
        Dim [global] As IEnumerable(Of Shortcut) = From item In _globalShortcuts Where Not item.Disabled AndAlso item.DisplayType = ShortcutDisplay.Thumbnail
        Return imported.Concat([global]).ToArray
    End Function

    ''' <summary>
    ''' Collects the ExtraData of enabled Voice-key shortcuts that have any, imported first, then
    ''' removes repeats with case-sensitive string comparison, so two shortcuts with the same text
    ''' give one entry.
    ''' </summary>
    Public Function GetVoiceKeys() As String()
        Dim imported As IEnumerable(Of Shortcut) = From item In _importedShortcuts Where Not item.Disabled AndAlso item.Key = vMixKeys.Voice AndAlso Not String.IsNullOrEmpty(item.ExtraData)
        Dim [global] As IEnumerable(Of Shortcut) = From item In _globalShortcuts Where Not item.Disabled AndAlso item.Key = vMixKeys.Voice AndAlso Not String.IsNullOrEmpty(item.ExtraData)
        Return imported.Concat([global]).Select(Function(item) item.ExtraData).Distinct.ToArray
    End Function



#Region "XML serialisation"


    ''' <summary>
    ''' Only the imported list is emptied; nothing is relaid or announced here.
    ''' </summary>
    Public Sub ClearProfile()
        _importedShortcuts.Clear()
    End Sub

    Public Sub LoadShortcuts()


        ' With no saved XML, the global list is rebuilt from the default lines, and each line
        ' needs at least four fields: key, function, duration and input.
        If String.IsNullOrEmpty(AppConfig.Default.ShortcutsXML) Then
            'default shortcut data
            _globalShortcuts.Clear()
            For Each line As String In AppConfig.Default.Shortcuts
                Dim parts As String() = line.Split(_fieldSeparator)
                If parts.Length >= 4 Then
                    Dim sc As Shortcut = New Shortcut()
                    ' Key, duration and selected index go through CInt, so those fields must hold
                    ' numeric text.
                    sc.Key = CInt(parts(0))
                    sc.Function = parts(1)
                    sc.Duration = CInt(parts(2))
                    sc.Input = New ShortcutInput(parts(3))
                    ' Title and both descriptions are read only when all three are present, so a
                    ' line with five or six fields gets none of them.
                    If parts.Length >= 7 Then
                        sc.Title = parts(4)
                        sc.Description1 = parts(5)
                        sc.Description2 = parts(6)
                    End If
                    If parts.Length >= 8 Then
                        sc.SelectedIndex = CInt(parts(7))
                    End If

                    _globalShortcuts.Add(sc)
                End If
            Next
        Else

            ' If deserialization fails, the error is logged and the global list keeps whatever it
            ' held before, which is empty when called from the constructor.
            Try
                'convert xml back into strings and repopulate memory objects

                Dim serializer As XmlSerializer = New XmlSerializer(_globalShortcuts.GetType)

                Using reader As StringReader = New StringReader(AppConfig.Default.ShortcutsXML)
                    _globalShortcuts = serializer.Deserialize(reader)
                End Using
            Catch ex As Exception
                Logger.WriteLine("LoadGlobalShortcutsError", ex.ToString)

            End Try

        End If

        ' Runs on both paths, including after a failed deserialization.
        RefreshAll()


    End Sub


#End Region

    ''' <summary>
    ''' Tries both lists; in whichever list holds the shortcut, it trades places with its neighbour,
    ''' and nothing happens in a list that lacks it.
    ''' </summary>
    Public Sub MoveUp(ByVal linkedSC As Shortcut)
        MoveEarlier(linkedSC, _globalShortcuts)
        MoveEarlier(linkedSC, _importedShortcuts)
    End Sub


    ''' <summary>
    ''' Leaves the clone directly after the source in the source's list, the imported list when it
    ''' contains the source and otherwise the global one.
    ''' </summary>
    Public Sub Duplicate(
        ByVal sc As Shortcut
    )

        Dim copy As Shortcut = sc.Clone
        Dim list As List(Of Shortcut) = _globalShortcuts
        Dim imported As Boolean = False
        If _importedShortcuts.Contains(sc) Then
            list = _importedShortcuts
            imported = True
        End If

        ' The imported flag passed here tells AddShortcut which list the copy belongs to, before
        ' the copy is positioned below.
        AddShortcut(copy, imported, False)

        Dim sourceIndex As Integer
        Dim flag As Boolean = False
        For i As Integer = 0 To list.Count - 1
            If ReferenceEquals(list(i), sc) Then
                sourceIndex = i
                flag = True
                Exit For
            End If
        Next

        ' A source found in neither list stops the work here, after AddShortcut has already run.
        If Not flag Then Exit Sub

        list.Insert(sourceIndex + 1, copy)

        Dim duplicateIndex As Integer
        flag = False

        ' Looks for any other entry that refers to the copy, skipping the one just inserted, and
        ' removes it, so the copy appears once, right after the source. For example, with [A, B,
        ' C, B2] and source B, the insert gives [A, B, B2, C, B2] and the trailing B2 is removed.
        For i As Integer = 0 To list.Count - 1
            If Not i = sourceIndex + 1 And ReferenceEquals(list(i), copy) Then
                duplicateIndex = i
                flag = True
                Exit For
            End If
        Next

        If Not flag Then Return

        list.RemoveAt(duplicateIndex)
    End Sub

    ''' <summary>
    ''' Finds the shortcut by reference rather than by equality, then swaps it with the entry before
    ''' it. For example, [A, B, C] with B gives [B, A, C].
    ''' </summary>
    Private Sub MoveEarlier(ByVal sc As Shortcut, ByVal list As List(Of Shortcut))

        Dim index As Integer
        Dim flag As Boolean = False

        For i As Integer = 0 To list.Count - 1
            If ReferenceEquals(list(i), sc) Then
                index = i
                flag = True
                Exit For
            End If
        Next

        If Not flag Then Exit Sub


        ' Already first: the list is left unchanged and SaveSavedShortcuts is not called.
        If index > 0 Then
            Dim other As Shortcut = list(index - 1)
            list(index - 1) = sc
            list(index) = other
            SaveSavedShortcuts()
        End If
    End Sub

    ''' <summary>
    ''' Mirrors MoveEarlier: [A, B, C] with B gives [A, C, B], and the last entry stays put without
    ''' saving.
    ''' </summary>
    Private Sub MoveLater(ByVal sc As Shortcut, ByVal list As List(Of Shortcut))

        Dim index As Integer
        Dim flag As Boolean = False

        For i As Integer = 0 To list.Count - 1
            If ReferenceEquals(list(i), sc) Then
                index = i
                flag = True
                Exit For
            End If
        Next

        If Not flag Then Exit Sub


        If index < list.Count - 1 Then
            Dim other As Shortcut = list(index + 1)
            list(index + 1) = sc
            list(index) = other
            SaveSavedShortcuts()
        End If

    End Sub

    Public Sub MoveDown(ByVal sc As Shortcut)
        MoveLater(sc, _globalShortcuts)
        MoveLater(sc, _importedShortcuts)
    End Sub

    ''' <summary>
    ''' Takes the shortcut out of whichever list holds it.
    ''' </summary>
    Public Sub Remove(ByVal sc As Shortcut)
        _globalShortcuts.Remove(sc)
        _importedShortcuts.Remove(sc)
    End Sub


    ''' <summary>
    ''' Each flash timer fires once; the Using block stops and disposes it, and then the highlight
    ''' set in StartFlash is removed from the button it carries in Tag.
    ''' </summary>
    Private Sub OnTimerTick(ByVal sender As Object, ByVal e As EventArgs)
        Using timer As Timer = CType(sender, Timer)
            timer.Enabled = False
            Dim button As ActionButton = CType(timer.Tag, ActionButton)

            If button IsNot Nothing Then
                BrowserLauncher.Highlight(button, False)
            End If
        End Using
    End Sub


    ''' <summary>
    ''' Called off the UI thread, it re-queues itself on the main form and returns at once; on the
    ''' UI thread it highlights the button and starts a timer whose interval is the duration in
    ''' milliseconds.
    ''' </summary>
    Private Sub StartFlash(ByVal button As ActionButton, ByVal duration As Integer)
        If AppHost.MainForm.InvokeRequired Then
            ' events on webcontrols get run on background thread, so have to run on Form thread
            AppHost.MainForm.BeginInvoke(New NotifyCallback(Sub() StartFlash(button, duration)))
        Else
            BrowserLauncher.Highlight(button, True)

            Dim timer As Timer = New Timer()
            timer.Interval = duration
            timer.Tag = button
            AddHandler timer.Tick, AddressOf Me.OnTimerTick
            timer.Start()
        End If
    End Sub

#Region "UI builder - desktop app"

    ''' <summary>
    ''' Controls.Clear empties the whole panel, but only buttons tagged with a Shortcut are unhooked
    ''' and disposed along with their fonts, since AddButton gave each one its own font.
    ''' </summary>
    Public Sub LayoutButtons(ByVal mixerButtonsContainer As FlowLayoutPanel)

        Dim oldButtons As List(Of ActionButton) = mixerButtonsContainer.Controls.OfType(Of ActionButton)().Where(Function(b) TypeOf b.Tag Is Shortcut).ToList()
        mixerButtonsContainer.Controls.Clear()
        For Each oldButton As ActionButton In oldButtons
            RemoveHandler oldButton.MouseClick, AddressOf Me.OnButtonClick
            Dim oldFont As IDisposable = oldButton.Font
            oldButton.Dispose()
            If oldFont IsNot Nothing Then oldFont.Dispose()
        Next
        _buttonPanel = mixerButtonsContainer

        Dim usedKeys As List(Of vMixKeys) = New List(Of vMixKeys)

        For Each sc As Shortcut In _importedShortcuts
            If Not sc.Disabled And Not sc.ControllerHidden Then
                AddButton(sc, mixerButtonsContainer)
            End If
            ' Every imported key is recorded, even for disabled or hidden shortcuts, so a global
            ' shortcut with that key never gets a button here.
            usedKeys.Add(sc.Key)
        Next


        For Each sc As Shortcut In _globalShortcuts
            If Not sc.Disabled And Not sc.ControllerHidden AndAlso Not usedKeys.Contains(sc.Key) Then
                AddButton(sc, mixerButtonsContainer)
            End If
        Next

    End Sub


#End Region

#Region "UI builder - web remote"

    ''' <summary>
    ''' Builds the web-remote button HTML, imported shortcuts first; a global shortcut is skipped
    ''' only when a visible imported one has the same key, MIDI channel and note, so hidden imported
    ''' entries do not mask it, unlike in LayoutButtons.
    ''' </summary>
    Public Function BuildKeyMapText() As String

        Dim output As New StringBuilder
        Dim keysRegistered As New List(Of String)

        For Each sc As Shortcut In _importedShortcuts
            If Not sc.Disabled And Not sc.ControllerHidden Then
                AppendButtonHtml(sc, output)
                ' The key is the numeric key, channel and note joined by commas, for example
                ' "12,1,60".
                keysRegistered.Add(CInt(sc.Key) & "," & sc.MIDIChannel & "," & sc.MIDINote)
            End If
        Next


        For Each sc As Shortcut In _globalShortcuts
            If Not sc.Disabled And Not sc.ControllerHidden Then
                If Not keysRegistered.Contains(CInt(sc.Key) & "," & sc.MIDIChannel & "," & sc.MIDINote) Then
                    AppendButtonHtml(sc, output)
                End If
            End If
        Next

        Return output.ToString()
    End Function

    ''' <summary>
    ''' Fills a button template by replacing its four placeholders; title and descriptions are cut
    ''' to 14 characters and HTML-encoded before they are inserted.
    ''' </summary>
    Private Sub AppendButtonHtml(ByVal sc As Shortcut, ByVal output As StringBuilder)

        Dim template As String = My.Resources.Template_ShortcutButton

        Dim buttonStyle As String
        Dim textStyle As String

        buttonStyle = ""
        textStyle = ""


        Dim text As String =
        "<strong>" & HttpUtility.HtmlEncode(BrowserLauncher.Truncate(sc(False), 14)) & "</strong><br />" &
        HttpUtility.HtmlEncode(BrowserLauncher.Truncate(sc.DisplayDescription1, 14)) & "<br />" &
        HttpUtility.HtmlEncode(BrowserLauncher.Truncate(sc.DisplayDescription2, 14))

        Select Case sc.DisplayType
            Case ShortcutDisplay.Colour
                Dim colour As Color = Shortcut.GetDisplayColour(sc.DisplayValue)

                ' Black counts as no colour, so the plain template and empty styles stay in place.
                If colour <> Color.Black Then
                    template = My.Resources.Template_ShortcutButton_WithImage

                    ' Brightness is the mean of R, G and B on a 0 to 1 scale. For example, (200,
                    ' 200, 100) gives 500 / 765 ≈ 0.65, which is at least 0.5, so the text turns
                    ' black.
                    Dim brightness As Single = colour.R
                    brightness += colour.G
                    brightness += colour.B
                    brightness /= 765.0F
                    If (brightness >= 0.5) Then
                        textStyle = "color: black;"
                    End If
                    buttonStyle = ("background-color: " & sc.DisplayValue & "; background-image: none;")
                End If
            ' Image buttons show no text; the browser fetches the picture from the buttonimage
            ' route, which is served by GetButtonImage using this id.
            Case ShortcutDisplay.Image, ShortcutDisplay.Thumbnail
                template = My.Resources.Template_ShortcutButton_WithImage

                buttonStyle = ("background-image: url('/buttonimage?id=" & sc.ID.ToString & "');")
                text = ""
        End Select

        template = template.Replace("#BUTTONSTYLE#", buttonStyle)
        template = template.Replace("#TEXTSTYLE#", textStyle)
        template = template.Replace("#ID#", sc.ID.ToString)
        template = template.Replace("#TEXT#", text)

        output.AppendLine(template)
    End Sub

    ''' <summary>
    ''' Returns Nothing for an unknown id, a missing image file or any display type other than Image
    ''' or Thumbnail.
    ''' </summary>
    Public Function GetButtonImage(ByVal numberOrGUID As String) As Byte()


        Dim data As Byte() = Nothing

        Dim sc As Shortcut = FindById(numberOrGUID)

        If sc IsNot Nothing Then


            If sc.DisplayType = ShortcutDisplay.Image Then
                ' static images are resized to small size (lower quality) and cached in memory

                '####################################################################
                '   check memory cache first
                '####################################################################
                SyncLock _imageCache
                    ' The cache is keyed by the exact string the caller passed, not by the
                    ' shortcut's own ID, so two spellings that resolve to the same shortcut are
                    ' cached separately.
                    If _imageCache.ContainsKey(numberOrGUID) Then data = _imageCache(numberOrGUID)
                End SyncLock

                If data IsNot Nothing Then
                    Return data
                End If

                '####################################################################
                '   missed memory cache, resize image, output to array and add to cache
                '####################################################################
                Dim filePath As String = sc.DisplayValue

                If Not File.Exists(filePath) Then
                    Return data
                End If


                Using fullImage As Bitmap = CType(Image.FromFile(filePath), Bitmap)

                    ' The image is stretched to fill 150 by 86, the same values as ThumbnailWidth
                    ' and ThumbnailHeight, without keeping its aspect ratio, and then saved as
                    ' JPEG.
                    Using thumb As Bitmap = New Bitmap(150, 86)

                        Using g As Graphics = Graphics.FromImage(thumb)
                            g.DrawImage(fullImage,
                            New Rectangle(0, 0, 150, 86)
                        )
                        End Using ' g

                        Using ms As MemoryStream = New MemoryStream

                            thumb.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
                            data = ms.ToArray

                            SyncLock _imageCache
                                ' Another request may have cached the same id between the two
                                ' locks, so an existing entry is kept rather than added again.
                                If Not _imageCache.ContainsKey(numberOrGUID) Then _imageCache.Add(numberOrGUID, data)
                            End SyncLock

                        End Using ' ms
                    End Using ' thumb
                End Using ' fullImage
            End If

            ' Thumbnails are fetched from the web remote on every request and never enter the
            ' memory cache.
            If sc.DisplayType = ShortcutDisplay.Thumbnail Then
                data = AppState.Host.WebRemote.GetThumbnail(sc.ID)

            End If
        End If

        Return data
    End Function

#End Region

#Region "Button layout - desktop app"

    ''' <summary>
    ''' Creates a 115 by 70 button showing the caption and both descriptions on three lines, links
    ''' the button and the shortcut to each other through Tag and sc.Button, and hooks the click
    ''' that LayoutButtons unhooks later.
    ''' </summary>
    Private Sub AddButton(sc As Shortcut, panel As Panel)

        Dim button As ActionButton = New ActionButton
        button.BackColor = ButtonTheme.Current.FaceColour
        button.Width = 115
        button.Height = 70
        button.Text = sc(False)
        button.Text &= vbCrLf & sc.DisplayDescription1 & vbCrLf & sc.DisplayDescription2
        button.Font = New System.Drawing.Font(System.Drawing.FontFamily.GenericSansSerif, 14, FontStyle.Bold)
        button.Tag = sc
        sc.Button = button
        AddHandler button.MouseClick, AddressOf Me.OnButtonClick
        panel.Controls.Add(button)
    End Sub

    ''' <summary>
    ''' Any exception from running the shortcut is shown through Logger.Show instead of escaping the
    ''' click handler.
    ''' </summary>
    Private Sub OnButtonClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim button As ActionButton = CType(sender, ActionButton)
            Dim sc As Shortcut = CType(button.Tag, Shortcut)
            If sc IsNot Nothing Then
                ProcessShortcut(sc, False)
            End If
        Catch ex As Exception
            Logger.Show(ex, "ShortcutClick")
        End Try
    End Sub

#End Region

#Region "shortcuts grid rendering - desktop app"

    Private _colourPalette As Color() = New Color() {
        Color.DarkBlue,
        Color.DarkCyan,
        Color.DarkGoldenrod,
        Color.DarkGreen,
        Color.DarkKhaki,
        Color.DarkMagenta,
        Color.DarkOliveGreen,
        Color.DarkOrange,
        Color.DarkOrchid,
        Color.DarkRed,
        Color.DarkSalmon,
        Color.DarkSeaGreen,
        Color.DarkSlateBlue,
        Color.DarkTurquoise,
        Color.DarkViolet
    }
    Private _usedColours As List(Of Color) = New List(Of Color)
    ''' <summary>
    ''' Maps a key tag to the list rows that share it; PopulateList rebuilds it on every call.
    ''' </summary>
    Private _groupsByKey As Dictionary(Of String, ShortcutGroup) = New Dictionary(Of String, ShortcutGroup)

    ''' <summary>
    ''' When no shortcut is given and exactly one row is selected, that row's shortcut is reselected
    ''' after the rebuild. Imported rows are created bold and ahead of global rows.
    ''' </summary>
    Public Sub PopulateList(ByVal lv As ListView, ByVal event_linked_sc As Shortcut, ByVal filter As ShortcutFilter)

        If event_linked_sc Is Nothing AndAlso lv.SelectedItems.Count = 1 Then
            event_linked_sc = CType(lv.SelectedItems(0).Tag, Shortcut)
        End If
        lv.Items.Clear()
        _groupsByKey.Clear()
        _usedColours.Clear()

        Dim items As List(Of ListViewItem) = New List(Of ListViewItem)


        For Each sc As Shortcut In _importedShortcuts
            If MatchesFilter(sc, filter) Then items.Add(CreateListItem(sc, True, event_linked_sc, True))
        Next

        For Each sc As Shortcut In _globalShortcuts
            If MatchesFilter(sc, filter) Then items.Add(CreateListItem(sc, False, event_linked_sc, False))
        Next

        ' Colours are applied while the items are still outside the list view, and then all rows
        ' are added in one AddRange.
        ApplyGroupColours()
        lv.Items.AddRange(items.ToArray)
        If lv.SelectedItems.Count > 0 Then lv.SelectedItems.Item(0).EnsureVisible()
    End Sub

    ''' <summary>
    ''' Matches on the key's enum name prefix. For example, a key whose name starts with MIDI passes
    ''' only the MIDI and All filters, and Keyboard accepts any name without one of the four
    ''' prefixes.
    ''' </summary>
    Private Function MatchesFilter(ByVal sc As Shortcut, ByVal filter As ShortcutFilter) As Boolean
        Dim keyName As String = sc.Key.ToString

        Select Case filter
            Case ShortcutFilter.All
                Return True
            Case ShortcutFilter.Joystick
                If keyName.StartsWith("Joystick") Then Return True
            Case ShortcutFilter.MIDI
                If keyName.StartsWith("MIDI") Then Return True
            Case ShortcutFilter.ShuttlePro
                If keyName.StartsWith("Replay") Then Return True
            Case ShortcutFilter.Surface
                If keyName.StartsWith("Surface") Then Return True
            Case ShortcutFilter.Keyboard
                If keyName.StartsWith("Joystick") = False And keyName.StartsWith("MIDI") = False And keyName.StartsWith("Replay") = False And keyName.StartsWith("Surface") = False Then Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Scans every group for the row and returns its colour; a row found in no group gives Black.
    ''' </summary>
    Public Function GetGroupColour(ByVal row As ListViewItem) As Color
        For Each grp As ShortcutGroup In _groupsByKey.Values
            If grp.Items2.Contains(row) Then
                Return grp.Colour
            End If
        Next
        Return Color.Black
    End Function

    ''' <summary>
    ''' Only enabled rows take the group colour; disabled rows keep the colour that
    ''' UpdateListItemDisabled gave them.
    ''' </summary>
    Private Sub ApplyGroupColours()

        For Each key As String In _groupsByKey.Keys
            Dim grp As ShortcutGroup = _groupsByKey.Item(key)

            If grp.Colour <> Color.Empty Then
                For Each item As ListViewItem In grp.Items2
                    Dim sc As Shortcut = CType(item.Tag, Shortcut)

                    If sc.Disabled = False AndAlso item.ForeColor <> grp.Colour Then
                        item.ForeColor = grp.Colour
                    End If
                Next
            End If
        Next

    End Sub

    ''' <summary>
    ''' Fills four columns: caption, function, and duration and input only where the function's
    ''' attribute asks for them, with blank cells otherwise so that later columns stay aligned.
    ''' </summary>
    Private Function CreateListItem(ByVal sc As Shortcut, ByVal isDefault As Boolean, ByVal userSelection As Shortcut, ByVal forceSelection As Boolean) As ListViewItem

        Dim item As ListViewItem = New ListViewItem(sc(True))
        item.Tag = sc
        item.SubItems.Add(sc.Function)

        Dim attribute As ShortcutFunctionAttribute = ShortcutFunctionAttribute.GetAttribute(sc.Function)
        If attribute.ShowDuration Then
            item.SubItems.Add(CStr(sc.Duration))
        Else
            item.SubItems.Add("")
        End If
        If attribute.ShowInput Then
            item.SubItems.Add(sc.Input.GetDisplayName(sc.GetInputByNumber))
        Else
            item.SubItems.Add("")
        End If

        If isDefault Then
            item.Font = New System.Drawing.Font(item.Font, FontStyle.Bold)
        End If


        If ReferenceEquals(sc, userSelection) Then
            item.Selected = True
            item.EnsureVisible()
        End If

        AddToGroup(item, forceSelection)

        sc.UpdateListItemDisabled(item)

        Return item

    End Function

    ''' <summary>
    ''' The flag picks the form of the key tag from GetKeyTag; rows whose tags match land in the
    ''' same group.
    ''' </summary>
    Private Sub AddToGroup(ByVal item As ListViewItem, ByVal doit As Boolean)
        Dim sc As Shortcut = DirectCast(item.Tag, Shortcut)


        Dim keyTag As String = sc.GetKeyTag(doit)
        Dim grp As ShortcutGroup = Nothing
        If _groupsByKey.ContainsKey(keyTag) Then
            grp = _groupsByKey.Item(keyTag)
        Else
            grp = New ShortcutGroup
            _groupsByKey.Add(keyTag, grp)
        End If

        If Not grp.Items2.Contains(item) Then
            grp.Items2.Add(item)
            ' A group turns DarkRed when its second row arrives, so any tag shared by two or more
            ' rows shows in red, and later rows leave the colour as it is.
            If grp.Items2.Count = 2 Then grp.Colour = Color.DarkRed
        End If
    End Sub


#End Region



#Region "Shortcut menu state templates - desktop app"

    ''' <summary>
    ''' The first entry, Current, wraps the given array and is selected; every template file with
    ''' the matching extension, compared without regard to case, in the templates folder under the
    ''' application directory follows in file order.
    ''' </summary>
    Public Sub PopulateTemplates(ByVal user_template_list As ListBox, ByVal user_shortcut_array() As Shortcut)
        user_template_list.Items.Clear()
        user_template_list.DisplayMember = "Name"

        Dim current As ShortcutsTemplate = New ShortcutsTemplate()
        current.Name = "Current"
        current.Shortcuts = user_shortcut_array
        user_template_list.Items.Add(current)
        user_template_list.SelectedIndex = 0

        Dim folder As String = Path.Combine(My.Application.Info.DirectoryPath, "shortcuts", "templates")
        If Directory.Exists(folder) Then
            For Each fileName As String In Directory.GetFiles(folder)
                If Path.GetExtension(fileName).ToLower = ".vmixshortcuttemplate" Then
                    Try
                        Dim template As ShortcutsTemplate = LoadTemplate(fileName)
                        If template IsNot Nothing Then
                            ' Shortcuts from a file template are flagged ControllerHidden before
                            ' they are listed.
                            For Each sc As Shortcut In template.Shortcuts
                                sc.ControllerHidden = True
                            Next
                        End If
                        user_template_list.Items.Add(template)
                    Catch
                    End Try
                End If
            Next

        End If
    End Sub


    ''' <summary>
    ''' First removes every global shortcut whose key tag matches any template shortcut, then adds
    ''' each template shortcut as a global one, so a template replaces existing bindings instead of
    ''' sitting beside them.
    ''' </summary>
    Public Sub ApplyTemplate(ByVal template As ShortcutsTemplate)
        For Each newsc As Shortcut In template.Shortcuts
            ' The loop removes from a snapshot copy because removing from a List while enumerating
            ' it would throw.
            Dim existing() As Shortcut = _globalShortcuts.ToArray

            For Each sc As Shortcut In existing
                If sc.GetKeyTag(False) = newsc.GetKeyTag(False) Then _globalShortcuts.Remove(sc)
            Next
        Next


        For Each newsc As Shortcut In template.Shortcuts
            AddShortcut(newsc, False, False)
        Next


        ' Activators are loaded only when the template carried their XML and an activator host
        ' exists.
        If Not String.IsNullOrEmpty(template.ActivatorsXML) AndAlso AppState.Activators IsNot Nothing Then
            AppState.Activators.LoadActivators(template.ActivatorsXML, False)
        End If
    End Sub

    ''' <summary>
    ''' Exceptions from reading or deserializing the file reach the caller; the activators XML comes
    ''' from a sibling file that shares the template's base name, when one exists.
    ''' </summary>
    Public Shared Function LoadTemplate(ByVal fileName As String) As ShortcutsTemplate
        Dim serializer As XmlSerializer = New XmlSerializer(GetType(ShortcutsTemplate))

        Using reader As StreamReader = New StreamReader(fileName)
            Dim template As ShortcutsTemplate = CType(serializer.Deserialize(reader), ShortcutsTemplate)


            Dim activatorsPath As String = Path.Combine(Path.GetDirectoryName(fileName), Path.GetFileNameWithoutExtension(fileName) & ".vMixActivators")

            If File.Exists(activatorsPath) Then
                template.ActivatorsXML = File.ReadAllText(activatorsPath)
            End If

            Return template
        End Using
    End Function

#End Region

End Class
